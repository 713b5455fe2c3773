''' <summary>
''' The DWGS WaveBanks of the library, each kept as one XML file in Library.WaveBankPath, named by
''' its GUID.
''' </summary>
Public Class LibraryBanks
    Inherits GroupItemCollection

    ''' <summary>
    ''' Loads every bank file of the folder; a file that cannot be read is skipped.
    ''' </summary>
    Public Sub New()
        MyBase.New("DWGS WaveBanks")
        For Each filePath In System.IO.Directory.GetFiles(Library.WaveBankPath)
            Try
                Dim XML As New Xml.XmlDocument
                XML.Load(filePath)
                Add(New DWGSBank(XML, Nothing))
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Removes the bank from the group and deletes its file.
    ''' </summary>
    Public Overloads Sub Remove(Item As DWGSBank)
        If Contains(Item) Then
            MyBase.Remove(Item)
            System.IO.File.Delete(Library.WaveBankPath & Item.GUID.ToString & ".xml")
        End If
    End Sub
End Class
