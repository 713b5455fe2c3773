''' <summary>
''' Cuts any file into consecutive blocks of SampleCount 16-bit values, converts each block with the
''' flag False, and adds one numbered waveform per block. The little-endian importer passes True. A
''' trailing partial block is dropped: 1000 bytes with SampleCount 256 give one waveform.
''' </summary>
Public Class ImportFormat16BitBig : Inherits ImportFormat
    Public Sub New()
        MyBase.New("Generic 16 Bit (Big Endian)", True)
    End Sub

    Protected Overrides Function ReadInternal(FilePath As String, SampleCount As Integer) As Boolean
        Dim liData() As Byte = IO.File.ReadAllBytes(FilePath)
        For i As Integer = 0 To (liData.Length \ (SampleCount * 2) - 1)
            Dim data(SampleCount * 2 - 1) As Byte
            Array.Copy(liData, i * SampleCount * 2, data, 0, SampleCount * 2)
            Dim ushortData() As UShort = Converter.ToUShortArray(data, False)
            CreateWaveform(ushortData)
        Next
        Return True
    End Function

    Protected Overrides Function CanReadInternal(FilePath As String) As Boolean
        Return True
    End Function
End Class
