''' <summary>
''' Cuts any file into consecutive blocks of SampleCount bytes and stores each block as a numbered
''' waveform. Bytes past the last full block are ignored: 1000 bytes with SampleCount 256 give three
''' waveforms.
''' </summary>
Public Class ImportFormat8Bit : Inherits ImportFormat
    Public Sub New()
        MyBase.New("Generic 8 Bit", True)
    End Sub

    Protected Overrides Function ReadInternal(FilePath As String, SampleCount As Integer) As Boolean
        'Generic 8 Bit
        Dim liData() As Byte = IO.File.ReadAllBytes(FilePath)
        For i As Integer = 0 To (liData.Length \ SampleCount - 1)
            Dim data(SampleCount - 1) As Byte
            Array.Copy(liData, i * SampleCount, data, 0, SampleCount)
            CreateWaveform(data)
        Next
        Return True
    End Function

    Protected Overrides Function CanReadInternal(FilePath As String) As Boolean
        Return True
    End Function
End Class
