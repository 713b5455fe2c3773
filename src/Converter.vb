''' <summary>
''' Converts single samples between the float range -1 to 1 and unsigned 8-bit or 16-bit values, and
''' packs byte pairs into 16-bit words in either byte order.
''' </summary>
Public Class Converter
    Public Shared Function AsByte(Sample As Single) As Byte
        If Sample > 1 Then
            Sample = 1
        ElseIf Sample < -1 Then
            Sample = -1
        End If

        ' Clamping first keeps the result within 0 to 255; an input of 0 gives 127.5, which the
        ' implicit Byte conversion rounds to the even value 128.
        Return (Sample + 1) / 2 * 255
    End Function

    Public Shared Function AsFloat(Sample As Byte) As Single
        Return Sample / 255 * 2 - 1
    End Function

    Public Shared Function AsFloat(Sample As UInt16) As Single
        Return Sample / 65535 * 2 - 1
    End Function

    ''' <summary>
    ''' An odd final byte is ignored. Bytes 12h,34h give 3412h when LittleEndian is True and 1234h
    ''' otherwise.
    ''' </summary>
    Public Shared Function ToUShortArray(Data As Byte(), LittleEndian As Boolean) As UInt16()
        ' Data shorter than two bytes gives an empty array.
        Dim uaReturn((Data.Length \ 2) - 1) As UInt16
        For iCounter As Integer = 0 To uaReturn.GetUpperBound(0)
            If LittleEndian Then
                uaReturn(iCounter) = (Data((iCounter * 2) + 1) * 256) + Data((iCounter * 2))
            Else
                uaReturn(iCounter) = (Data((iCounter * 2)) * 256) + Data((iCounter * 2) + 1)
            End If
        Next

        Return uaReturn
    End Function
End Class
