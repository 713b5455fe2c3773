Imports JALVANO

Public Class LibraryTests
    ''' <summary>
    ''' A wave's file is WaveFormPath plus its GUID and .xml, the path the asserts check.
    ''' </summary>
    Private Shared Function FileOf(Wave As WaveAbstract) As String
        Return JALVANO.Library.WaveFormPath & Wave.GUID.ToString & ".xml"
    End Function

    <Fact>
    Public Sub NewNoiseAndSampleSavedFromTheEditorAreThereAfterARestartAndRemoveDeletesThem()
        OnUI(Sub()
                 Dim oMain As frmMDIMain = StartMain()
                 Try
                     ' The New Waveform item is found by its text, so the test follows the menu's
                     ' labels.
                     Dim oNoiseItem As ToolStripItem = oMain.tsiNewWaveformMain.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "Noise")
                     oNoiseItem.PerformClick()
                     Dim oNoise As WaveNoise = DirectCast(WaveEditor(oMain).ActiveWave, WaveNoise)
                     ' A seed of 42 is set before saving, so the reload can show it was stored.
                     oNoise.Seed = 42
                     WaveEditor(oMain).WaveEditButtons.nbSave.PerformClick()

                     oMain.tsiNewWaveformMain.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "Sample").PerformClick()
                     Dim oEditor As frmWaveEdit = WaveEditor(oMain)
                     Dim oSample As WaveSample = DirectCast(oEditor.ActiveWave, WaveSample)
                     ' A second New Waveform click opens its own editor, whose wave differs from
                     ' the noise.
                     Assert.NotSame(oNoise, oSample)
                     ' The name is typed into the editor's name box, so the save must take it from
                     ' there.
                     oEditor.WaveNameEdit.txtName.Text = "My Sample"
                     ' Sample 5 is set to 0.5, a value read back after the reload.
                     oSample.SetSampleAt(5, 0.5F)
                     oEditor.WaveEditButtons.nbSave.PerformClick()

                     ' Dropping the cached library makes GetLib read the folders again, as a new
                     ' start would.
                     RestartLibrary()
                     Dim oLibrary As JALVANO.Library = JALVANO.Library.GetLib
                     ' The noise group is found by its ContentType; Single expects exactly one
                     ' noise in it.
                     Dim oNoiseAgain As WaveNoise = oLibrary.First(Function(c) c.ContentType Is GetType(WaveNoise)).Cast(Of WaveNoise).Single
                     Assert.Equal(oNoise.GUID, oNoiseAgain.GUID)
                     Assert.Equal(42, oNoiseAgain.Seed)
                     ' Equal samples show that the stored noise gives the same values after the
                     ' reload.
                     Assert.Equal(oNoise.Samples, oNoiseAgain.Samples)
                     ' The sample is picked by GUID, as the folder shared by the whole run can
                     ' hold samples saved by other tests.
                     Dim oSampleAgain As WaveSample = oLibrary.First(Function(c) c.ContentType Is GetType(WaveSample)).Cast(Of WaveSample).Single(Function(w) w.GUID = oSample.GUID)
                     Assert.Equal("My Sample", oSampleAgain.Name)
                     Assert.Equal(0.5F, oSampleAgain(5))
                 Finally
                     CloseMain(oMain)
                 End Try

                 ' A new start shows the reloaded library; its context menu removes the noise and its file.
                 oMain = StartMain()
                 Try
                     Dim oNoise As WaveAbstract = JALVANO.Library.GetLib.First(Function(c) c.ContentType Is GetType(WaveNoise)).Item(1)
                     Assert.True(File.Exists(FileOf(oNoise)))
                     ' Selecting the noise first also checks what removal does to the selection
                     ' and the wave display.
                     oMain.glLibrary.SelectedItem = oNoise
                     OpenContextMenu(oMain.glLibrary, oNoise)
                     Assert.True(oMain.tsiRemove.Enabled)
                     oMain.tsiRemove.PerformClick()
                     Assert.False(JALVANO.Library.GetLib.Contains(oNoise))
                     ' Removal deletes the file as well as the library entry and the list row.
                     Assert.False(File.Exists(FileOf(oNoise)))
                     Assert.DoesNotContain(oNoise, oMain.glLibrary.Items.Cast(Of Object))
                     ' The removed wave was selected: nothing is selected or shown after it.
                     Assert.Null(oMain.glLibrary.SelectedItem)
                     Assert.Null(oMain.WaveDisplay.Wave)

                     ' The basic waves cannot be removed, and their files are there for Reset.
                     Dim oSine As WaveAbstract = JALVANO.Library.GetLib.First.Cast(Of WaveAbstract).First(Function(w) w.Name = "Sine")
                     OpenContextMenu(oMain.glLibrary, oSine)
                     Assert.False(oMain.tsiRemove.Enabled)
                     ' Its file is still there after the menu opened with Remove disabled.
                     Assert.True(File.Exists(FileOf(oSine)))
                 Finally
                     CloseMain(oMain)
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub UnreadableFilesDoNotStopTheStart()
        OnUI(Sub()
                 ' A cut-off XML wave file.
                 File.WriteAllText(JALVANO.Library.WaveFormPath & "broken.xml", "<wave class=")
                 ' A bank file that is not XML at all.
                 File.WriteAllText(JALVANO.Library.WaveBankPath & "broken.xml", "no xml")
                 ' Well-formed XML, but with format "none".
                 File.WriteAllText(JALVANO.Library.WaveROMPath & "broken.xml", "<dwgsrom format=""none""/>")
                 ' A bank slot whose wave names an unknown class is loaded as an empty slot.
                 File.WriteAllText(JALVANO.Library.WaveBankPath & "unknown.xml", "<dwgsbank name=""Odd"" size=""1""><wave class=""JALVANO.NoSuchWave""/></dwgsbank>")
                 Try
                     ' The restart must read every folder without an exception reaching the test.
                     RestartLibrary()
                     ' The basic waves group still has its three waves; the broken wave file adds
                     ' nothing to it.
                     Assert.Equal(3, JALVANO.Library.GetLib.First.Count)
                     Dim oOdd As DWGSBank = JALVANO.Library.GetLib.WaveBanks.Cast(Of DWGSBank).Single(Function(b) b.Name = "Odd")
                     ' Slot 0 holds WaveSample.EMPTY itself, not a copy.
                     Assert.Same(WaveSample.EMPTY, oOdd(0).Source)
                 Finally
                     ' The files are deleted even when an assert fails, since every test in the
                     ' run shares these folders.
                     File.Delete(JALVANO.Library.WaveBankPath & "unknown.xml")
                     File.Delete(JALVANO.Library.WaveFormPath & "broken.xml")
                     File.Delete(JALVANO.Library.WaveBankPath & "broken.xml")
                     File.Delete(JALVANO.Library.WaveROMPath & "broken.xml")
                 End Try
             End Sub)
    End Sub
End Class
