Imports JALVANO

Public Class PlayTests
    Private Shared Function Provider(Main As frmMDIMain) As WaveProvider
        Return DirectCast(GetType(frmMDIMain).GetField("mProvider", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Main), WaveProvider)
    End Function

    Private Shared Sub PressKey(Piano As PianoRoll, NoteNumber As Integer)
        Dim cKeys As Collection = DirectCast(GetType(PianoRoll).GetField("mcolKeys", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(Piano), Collection)
        Dim oKey As Rectangle = DirectCast(GetType(PianoRoll.Key).GetProperty("DisplayRectangle", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(cKeys(NoteNumber + 1)), Rectangle)
        Raise(Piano.picKeys, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, oKey.X + oKey.Width \ 2, oKey.Bottom - 3, 0))
    End Sub

    ''' <summary>
    ''' Counts the rises through zero of the first channel in one second of what the provider gives
    ''' the sound output.
    ''' </summary>
    Private Shared Function CyclesPerSecond(oProvider As WaveProvider) As Integer
        ' The sound output pulls from the provider on its own thread; stop it, so that only this
        ' read moves the play position.
        oProvider.Halt()
        Threading.Thread.Sleep(300)
        Dim iChannels As Integer = oProvider.WaveFormat.Channels
        Dim afBuffer(oProvider.WaveFormat.SampleRate * iChannels - 1) As Single
        oProvider.Read(afBuffer, 0, afBuffer.Length)
        Dim iRises As Integer = 0
        For i As Integer = iChannels To afBuffer.Length - 1 Step iChannels
            If afBuffer(i - iChannels) < 0 AndAlso afBuffer(i) >= 0 Then iRises += 1
        Next
        Return iRises
    End Function

    <Fact>
    Public Sub ActiveWaveIsShownAndPlayedAtThePitchOfTheClickedKey()
        WithMain(Sub(oMain)
                     Dim oSine As WaveAbstract = JALVANO.Library.GetLib.First.Cast(Of WaveAbstract).First(Function(w) w.Name = "Sine")
                     Assert.False(oMain.pnoRoll.Enabled)
                     oMain.glLibrary(oMain.glLibrary.Groups.First) = True
                     oMain.glLibrary.SelectedItem = oSine
                     Assert.Same(oSine, oMain.WaveDisplay.Wave)
                     Assert.True(oMain.pnoRoll.Enabled)
                     Assert.Equal("Sine (Basic Waveform)", oMain.ToolTip.GetToolTip(oMain.WaveDisplay.picWave))

                     ' Key A above middle C (note 69) plays 440 cycles a second, an octave up 880.
                     PressKey(oMain.pnoRoll, 69)
                     Assert.Equal(69, oMain.pnoRoll.PressedKey.NoteNumber)
                     Assert.InRange(CyclesPerSecond(Provider(oMain)), 438, 442)
                     PressKey(oMain.pnoRoll, 81)
                     Assert.InRange(CyclesPerSecond(Provider(oMain)), 878, 882)
                     Raise(oMain.pnoRoll.picKeys, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                     Assert.Null(oMain.pnoRoll.PressedKey)

                     ' An editor's wave becomes the active wave while the editor is active.
                     Dim oEditor As frmWaveEdit = NewWave(oMain, "Noise")
                     oEditor.Activate()
                     Pump(50)
                     Assert.Same(oEditor.ActiveWave, oMain.WaveDisplay.Wave)
                 End Sub)
    End Sub
End Class
