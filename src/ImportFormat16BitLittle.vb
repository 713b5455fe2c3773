''' <summary>
''' Reads any file as consecutive blocks of SampleCount two-byte samples, each converted with the
''' flag True and stored as a numbered waveform. The big-endian importer differs only in passing
''' False. Leftover bytes are ignored: 1100 bytes at 256 samples give two waveforms.
''' </summary>
Public Class ImportFormat16BitLittle : Inherits ImportFormat
    Public Sub New()
        MyBase.New("Generic 16 Bit (Little Endian)", True)
    End Sub

    Protected Overrides Function ReadInternal(FilePath As String, SampleCount As Integer) As Boolean
        Dim liData() As Byte = IO.File.ReadAllBytes(FilePath)
        For i As Integer = 0 To (liData.Length \ (SampleCount * 2) - 1)
            Dim data(SampleCount * 2 - 1) As Byte
            Array.Copy(liData, i * SampleCount * 2, data, 0, SampleCount * 2)
            Dim ushortData() As UShort = Converter.ToUShortArray(data, True)
            CreateWaveform(ushortData)
        Next
        Return True
    End Function

    Protected Overrides Function CanReadInternal(FilePath As String) As Boolean
        Return True
    End Function
End Class
