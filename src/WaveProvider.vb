' Plays one wavetable through NAudio as a single tone. The constructor starts a thread that opens
' a WaveOut and hands it this provider, after which NAudio calls Read for float samples. Read
' steps through the current table at a rate derived from NoteNumber and scales each sample by
' msVolume. Setting NoteNumber to 0 starts a release, in which the volume falls each time the
' table wraps. The samples come from the Wave property and are fetched again when that wave raises
' CalculationComplete.
Imports NAudio.Wave
Imports System.Threading

<Serializable()> Public Class WaveProvider
    Inherits WaveProvider32

    Private mbNoteNumber As Byte = 0
    Private msFrequency As Single
    Private msStep As Single
    Private WithEvents moWave As WaveAbstract
    Private WithEvents mtmrRelease As New System.Windows.Forms.Timer
    Private msSamples As Single()
    Private msLastPos As Single = 0.0
    Private msVolume As Single
    Private mWaveOut As WaveOut
    Private mWaveThread As Thread

    Public Sub New()
        mtmrRelease.Enabled = False
        mtmrRelease.Interval = 50
        msVolume = 0.0F

        Dim oThread As New ThreadStart(AddressOf Run)
        mWaveThread = New Thread(oThread)
        mWaveThread.Priority = ThreadPriority.Highest
        mWaveThread.IsBackground = False
        mWaveThread.Start()
    End Sub

    Private Sub Run()
        mWaveOut = New WaveOut
        mWaveOut.DesiredLatency = 100
        mWaveOut.Init(Me)
        mWaveOut.Volume = 0.6F
        mWaveOut.Play()
    End Sub

    Public Property Wave() As WaveAbstract
        Get
            Return moWave
        End Get
        Set(ByVal Value As WaveAbstract)
            moWave = Value
            If Not moWave Is Nothing Then
                msSamples = moWave.Samples
                setFrequency()
            Else
                msVolume = 0.0F
            End If
        End Set
    End Property

    Public Property NoteNumber() As Byte
        Get
            Return mbNoteNumber
        End Get
        Set(ByVal Value As Byte)
            mbNoteNumber = Value
            If Value = 0 Then
                mtmrRelease.Enabled = True
            Else
                ' Without a wave the frequency is set when one is assigned.
                If moWave IsNot Nothing Then setFrequency()
                mtmrRelease.Enabled = False
                msVolume = 0.9F
            End If
        End Set
    End Property

    Private Sub setFrequency()
        ' Standard MIDI tuning: note 69 is 440 Hz and each semitone multiplies by 2^(1/12), so
        ' note 81 gives 880 Hz. msStep counts table samples per output sample: a 1024-sample table
        ' at 44100 Hz and 440 Hz advances about 10.2 per sample. moWave must be set before this
        ' runs.
        msFrequency = CSng((2.0 ^ ((mbNoteNumber - 69I) / 12.0)) * 440.0)
        msStep = (moWave.Size / (Me.WaveFormat.SampleRate / msFrequency))
    End Sub

    Public Overrides Function Read(ByVal buffer() As Single, ByVal offset As Integer, ByVal sampleCount As Integer) As Integer
        Thread.BeginCriticalRegion()
        If msVolume <= 0.0F Or moWave Is Nothing Then
            For i As Integer = 0 To sampleCount - 1
                buffer(i) = 0
            Next
            msLastPos = 0.0F
        Else
            ' One set of samples for the whole buffer, wrapped at its own length, so a wave of
            ' another size assigned meanwhile is only read from the next buffer on.
            Dim sSamples() As Single = msSamples
            For i As Integer = 0 To sampleCount - 1
                msLastPos += msStep
                If msLastPos >= sSamples.Length Then
                    msLastPos -= sSamples.Length
                    ' During release the volume drops by 0.02 per completed table cycle. Starting
                    ' from 0.9, the tone fades out in about 45 cycles, and then the silent branch
                    ' resets the position.
                    If mbNoteNumber = 0 And msVolume > 0.0F Then msVolume = CSng(msVolume - 0.02)
                End If
                ' CInt rounds, so a position such as 1023.6 in a 1024-sample table becomes 1024,
                ' and the Mod folds it back to 0.
                Dim iPos As Integer = CInt(msLastPos) Mod sSamples.Length
                buffer(i) = sSamples(iPos) * msVolume
            Next
        End If
        Thread.EndCriticalRegion()
        Return sampleCount
    End Function

    Private Sub moWave_CalculationComplete(ByVal Sender As WaveAbstract, ByVal e As EventArgs) Handles moWave.CalculationComplete
        msSamples = moWave.Samples
    End Sub

    Public Sub Halt()
        mWaveOut.Stop()
    End Sub
End Class
