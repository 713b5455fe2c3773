' Stand-in for NAudio's WaveOut, the sound-output device (winmm.dll, which this machine lacks).
' Like a device it pulls samples from the provider at the pace of playback, one latency period
' at a time, and then drops them: nothing is played.
Namespace Global.NAudio.Wave
    Public Class WaveOut
        Private moProvider As IWaveProvider
        Private mbPlaying As Boolean

        Public Property DesiredLatency As Integer = 300
        Public Property Volume As Single = 1.0F

        Public Sub Init(Provider As IWaveProvider)
            moProvider = Provider
        End Sub

        Public Sub Play()
            If mbPlaying Then Return
            mbPlaying = True
            Dim oThread As New Threading.Thread(AddressOf Pull) With {.IsBackground = True}
            oThread.Start()
        End Sub

        Public Sub [Stop]()
            mbPlaying = False
        End Sub

        Private Sub Pull()
            Dim oFormat As WaveFormat = moProvider.WaveFormat
            Dim iBytes As Integer = oFormat.AverageBytesPerSecond * DesiredLatency \ 1000
            iBytes -= iBytes Mod oFormat.BlockAlign
            Dim abBuffer(iBytes - 1) As Byte
            While mbPlaying
                moProvider.Read(abBuffer, 0, iBytes)
                Threading.Thread.Sleep(DesiredLatency)
            End While
        End Sub
    End Class
End Namespace
