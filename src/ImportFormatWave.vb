''' <summary>
''' Accepts any path ending in ".wav", ignoring case, and loads it as one WaveSample through
''' SetSource. The sample is added directly to Waveforms, bypassing the prefixed naming of
''' CreateWaveform. SampleCount is ignored, and any exception returns False.
''' </summary>
Public Class ImportFormatWave : Inherits ImportFormat
    Public Sub New()
        MyBase.New("Wave File", False)
    End Sub

    Protected Overrides Function CanReadInternal(FilePath As String) As Boolean
        Return FilePath.ToLower.EndsWith(".wav")
    End Function

    Protected Overrides Function ReadInternal(FilePath As String, SampleCount As Integer) As Boolean
        Try
            Dim wavFile As New WaveSample
            wavFile.SetSource(FilePath)
            Waveforms.Add(wavFile)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
