Imports JALVANO

''' <summary>
''' Each test either drives the wave editor forms through the main window or builds the wave classes
''' directly, and checks that a setting reaches the wave's samples, its name or the library.
''' </summary>
Public Class WaveKindsTests
    <Fact>
    Public Sub NoiseFlavourAndSeedChangeTheWave()
        ' WithMain hands the body the main window, and NewWave is given the name of a wave kind
        ' and returns the editor opened on the new wave.
        WithMain(Sub(oMain)
                     Dim oEditor As frmWaveEdit = NewWave(oMain, "Noise")
                     ' These samples come from before any seed is set, so the check further down
                     ' can show that the seed alone changed the noise.
                     Dim afBefore As Single() = oEditor.ActiveWave.Samples
                     ' A letter typed into the seed is dropped, and pasted text keeps only its digits.
                     TypeInto(oEditor.WaveNoiseProperties.txtSeed, "4x2")
                     ' Typing "4x2" leaves the digits 4 and 2, so the seed becomes 42.
                     Assert.Equal(42, DirectCast(oEditor.ActiveWave, WaveNoise).Seed)
                     Dim afSeeded As Single() = oEditor.ActiveWave.Samples
                     ' The seed control holds an inner TextBox. The test works on that box
                     ' directly so that it can replace the whole selection at once, the way a
                     ' paste does, instead of sending keystrokes.
                     Dim oSeedBox As TextBox = oEditor.WaveNoiseProperties.txtSeed.Controls.OfType(Of TextBox).Single
                     oSeedBox.SelectAll()
                     ' The selection covers the old "42", so the box ends up holding only "5": the
                     ' digit is kept and the letter is dropped.
                     oSeedBox.SelectedText = "5a"
                     ' The checks run only after Pump(50), so any handling that the paste queued
                     ' on the UI thread has taken place first.
                     Pump(50)
                     Assert.Equal(5, DirectCast(oEditor.ActiveWave, WaveNoise).Seed)
                     Assert.Equal("5", oSeedBox.Text)
                     ' Backspace reaches the seed box, so digits can be deleted.
                     Dim oBackspace As New KeyPressEventArgs(ChrW(Keys.Back))
                     ' Raise calls the protected OnKeyPress by name. Handled staying False means
                     ' the box let the backspace through.
                     Raise(oSeedBox, "OnKeyPress", oBackspace)
                     Assert.False(oBackspace.Handled)
                     ' The seed ends at 77 before the flavour changes, which is the seed that the
                     ' expected name and the rebuilt noise below both use.
                     TypeInto(oEditor.WaveNoiseProperties.txtSeed, "77")
                     ' The samples at seed 42 must differ from the unseeded ones taken when the
                     ' editor opened.
                     Assert.NotEqual(afBefore, afSeeded)
                     ' Setting the combo's SelectedItem is the only step here, so any change in
                     ' the samples comes from the flavour alone.
                     oEditor.WaveNoiseProperties.cbFlavour.SelectedItem = WaveNoise.NoiseFlavour.Brown
                     Assert.NotEqual(afSeeded, oEditor.ActiveWave.Samples)
                     ' The name box follows the wave and reports both settings.
                     Assert.Equal("Noise (Seed: 77, Flavour: Brown)", oEditor.WaveNameEdit.txtName.Text)
                     ' The same seed and flavour give the same noise again.
                     Assert.Equal(oEditor.ActiveWave.Samples, New WaveNoise With {.Seed = 77, .Flavour = WaveNoise.NoiseFlavour.Brown}.Samples)
                 End Sub)
    End Sub

    <Fact>
    Public Sub EveryTransformationSettingChangesTheWave()
        WithMain(Sub(oMain)
                     Dim oEditor As frmWaveEdit = NewWave(oMain, "Transformation")
                     Dim oEdit As WaveTransformEdit = oEditor.WaveTransformEdit
                     Dim afLast As Single() = oEditor.ActiveWave.Samples
                     ' GetLib.First is the library's first group. It is cast to waves and searched
                     ' by name, and First throws if no "Square" is there.
                     Dim oSquare As WaveAbstract = JALVANO.Library.GetLib.First.Cast(Of WaveAbstract).First(Function(w) w.Name = "Square")
                     ' Each action changes a single control. Order matters, because every change
                     ' is compared with the state left by the one before it. Repeat comes after
                     ' Length is 0.5, so part of the period is left to be repeated, and Symmetric
                     ' comes last, so the name ends with it.
                     Dim aoChanges As Action() = {
                         Sub() oEdit.wlSource.SelectedItem = oSquare,
                         Sub() oEdit.nsRepetitions.Value = 2,
                         Sub() oEdit.nsLength.Value = 0.5,
                         Sub() oEdit.nbRepeat.Checked = True,
                         Sub() oEdit.nsAmplification.Value = 0.5,
                         Sub() oEdit.nsPhase.Value = 45,
                         Sub() oEdit.nsCenter.Value = 0.3,
                         Sub() oEdit.nsDCOffset.Value = 0.1,
                         Sub() oEdit.nbSymmetric.Checked = True}
                     For Each oChange As Action In aoChanges
                         oChange()
                         ' A setting that has no effect at its point in the sequence leaves the
                         ' samples equal and fails here.
                         Assert.NotEqual(afLast, oEditor.ActiveWave.Samples)
                         ' The baseline moves forward, so each change is judged only against the
                         ' change just before it.
                         afLast = oEditor.ActiveWave.Samples
                     Next
                     ' The name starts with the source wave's name, followed by the repetitions of
                     ' 2 set above.
                     Assert.StartsWith("Square (Repeat: 2x", oEditor.ActiveWave.Name)
                     Assert.EndsWith(", Symmetric)", oEditor.ActiveWave.Name)

                     ' The number text follows the regional format under another display language.
                     Dim oLanguage As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentUICulture
                     ' The UI culture chosen is one whose decimal separator differs from the
                     ' regional one: when the regional separator is ",", en-US is used, otherwise
                     ' de-DE. This way the display language and the number format disagree.
                     Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(If(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator = ",", "en-US", "de-DE"))
                     Try
                         Dim oTransformEdit As WaveTransformEdit = NewWave(oMain, "Transformation").WaveTransformEdit
                         oTransformEdit.nsLength.Value = 0.5
                         ' Double.Parse reads the text with the regional CurrentCulture, so it
                         ' returns 0.5 only when the box wrote the number in the regional format.
                         ' The check compares to 3 decimal places.
                         Assert.Equal(0.5, Double.Parse(oTransformEdit.nsLength.txtNumber.Text), 3)
                     Finally
                         ' The UI culture is restored in Finally, so later tests run under the
                         ' original language even when the check fails.
                         Threading.Thread.CurrentThread.CurrentUICulture = oLanguage
                     End Try
                 End Sub)
    End Sub

    <Fact>
    Public Sub RepeatCopiesTheFirstSegmentWithItsDCOffsetOnce()
        ' With Length 0.5 and Repeat on, the first half is copied into the second half.
        Dim oTransform As New WaveTransform With {.Length = 0.5, .DCOffset = 0.1, .Repeat = True}
        ' The division is integer division, so for an odd Size the last sample is never compared.
        Dim iHalf As Integer = oTransform.Size \ 2
        For i As Integer = 0 To iHalf - 1
            Assert.Equal(oTransform(i), oTransform(iHalf + i), 5)
        Next
        ' The expected 1.1 is a peak of 1 plus the 0.1 offset. An offset added a second time to
        ' the copied half would give 1.2.
        Assert.Equal(1.1F, oTransform.Samples.Max, 2)
    End Sub

    <Fact>
    Public Sub PhaseOfWholeRepetitionsLeavesTheWaveAsItWas()
        ' 180 degrees over 4 repetitions shifts by two whole periods, also with an off-centre middle.
        Dim oShifted As New WaveTransform With {.Repetitions = 4, .Center = 0.3, .Phase = 180}
        Dim oPlain As New WaveTransform With {.Repetitions = 4, .Center = 0.3}
        ' The samples must match exactly, not within a tolerance.
        Assert.Equal(oPlain.Samples, oShifted.Samples)
    End Sub

    <Fact>
    Public Sub ComplexWaveformPartsAreAddedEditedMutedDroppedAndRemoved()
        WithMain(Sub(oMain)
                     Dim oEditor As frmWaveEdit = NewWave(oMain, "Complex Waveform")
                     Dim oSum As WaveSum = DirectCast(oEditor.ActiveWave, WaveSum)
                     Dim oParts As GroupListBox = oEditor.WaveSumEdit.glParts
                     ' A new complex waveform starts with a single part.
                     Assert.Equal(1, oSum.Items.Count)
                     Dim afOnePart As Single() = oSum.Samples

                     ' Drop the library's square wave onto the parts list: it becomes a part.
                     Dim oSquare As WaveAbstract = JALVANO.Library.GetLib.First.Cast(Of WaveAbstract).First(Function(w) w.Name = "Square")
                     ' The drop target is the group holding the sum's items, so the dropped wave
                     ' is appended as part 1.
                     DropOn(oParts, oSquare, oSum.Items)
                     Assert.Equal(2, oSum.Items.Count)
                     Dim oSquarePart As WaveTransform = DirectCast(oSum(1), WaveTransform)
                     ' Assert.Same shows that the new part wraps the library's own wave object,
                     ' not another instance.
                     Assert.Same(oSquare, oSquarePart.SourceWave)
                     Assert.Contains(oSquarePart, oParts.Items.Cast(Of Object))
                     Dim afTwoParts As Single() = oSum.Samples
                     Assert.NotEqual(afOnePart, afTwoParts)

                     ' Add a part through the context menu: the part editor opens on it.
                     OpenContextMenu(oParts, oSum.Items)
                     oEditor.WaveSumEdit.mnuAdd.PerformClick()
                     Assert.Equal(3, oSum.Items.Count)
                     ' The part editor belongs to the sum editor, and its Wave is the part that
                     ' was just added at index 2.
                     Dim oPartEdit As WaveTransformEdit = oEditor.WaveSumEdit.WaveTransformEdit
                     Assert.True(oPartEdit.Visible)
                     Assert.Same(oSum(2), oPartEdit.Wave)
                     ' The part editor's window lies inside the sum editor, where it is shown.
                     Assert.Equal(oEditor.WaveSumEdit.PointToScreen(oPartEdit.Location), oPartEdit.PointToScreen(Point.Empty))

                     ' Edit the square part: selecting it shows it as the second wave.
                     OpenContextMenu(oParts, oSquarePart)
                     oEditor.WaveSumEdit.mnuEdit.PerformClick()
                     ' Editing a part makes it the waveform view's second wave.
                     Assert.Same(oSquarePart, oEditor.WaveFormView.SecondaryWave)
                     ' An amplification of -1 changes the square part, so the sum must differ from
                     ' the two-part samples taken earlier.
                     oEditor.WaveSumEdit.WaveTransformEdit.nsAmplification.Value = -1
                     Assert.NotEqual(afTwoParts, oSum.Samples)
                     oEditor.WaveSumEdit.nbParts.Checked = True

                     ' Muting the square part's check box leaves it out of the sum.
                     Dim afWithSquare As Single() = oSum.Samples
                     ' The check box rectangle is looked up from the part's index in the list, and
                     ' the click is aimed at its centre.
                     Dim oCheck As Rectangle = oParts.GetItemCheckRectangle(oParts.Items.IndexOf(oSquarePart))
                     ' The arguments are button, click count, x, y and wheel delta. The centre
                     ' comes from integer halves of the rectangle's width and height.
                     Raise(oParts, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, oCheck.X + oCheck.Width \ 2, oCheck.Y + oCheck.Height \ 2, 0))
                     Assert.True(oSquarePart.Muted)
                     ' The sum is compared with the samples taken just before muting, so only the
                     ' mute can account for the difference.
                     Assert.NotEqual(afWithSquare, oSum.Samples)

                     OpenContextMenu(oParts, oSquarePart)
                     oEditor.WaveSumEdit.mnuRemove.PerformClick()
                     ' Removing the square leaves the two other parts, and the list stops showing
                     ' it.
                     Assert.Equal(2, oSum.Items.Count)
                     Assert.DoesNotContain(oSquarePart, oParts.Items.Cast(Of Object))
                 End Sub)
    End Sub

    <Fact>
    Public Sub RenameSaveSaveCopySaveAsSampleAndTheSavePromptOnClose()
        WithMain(Sub(oMain)
                     Dim oEditor As frmWaveEdit = NewWave(oMain, "Complex Waveform")
                     Dim oSum As WaveSum = DirectCast(oEditor.ActiveWave, WaveSum)
                     ' Typing into the name box renames the wave itself, and the title gains a
                     ' leading "*" while the change is unsaved.
                     TypeInto(oEditor.WaveNameEdit.txtName, "Organ")
                     Assert.Equal("Organ", oSum.Name)
                     Assert.StartsWith("*Organ", oEditor.Text)
                     ' Saving puts the sum into the library and drops the "*" from the title.
                     oEditor.WaveEditButtons.nbSave.PerformClick()
                     Assert.True(JALVANO.Library.GetLib.Contains(oSum))
                     ' The title is passed as the failure message, so a failing run shows what the
                     ' title held.
                     Assert.False(oEditor.Text.StartsWith("*"), oEditor.Text)

                     ' Save Copy: the editor moves to a saved copy equal to the original.
                     Dim oSaveAs As SplitButton = oEditor.WaveEditButtons.sbSaveAs
                     ' The split button runs its selected item through an inner NiceButton named
                     ' nbItem. The test picks the item by its text and then clicks that inner
                     ' button.
                     Dim oSaveAsButton As NiceButton = oSaveAs.Controls.OfType(Of NiceButton).First(Function(b) b.Name = "nbItem")
                     oSaveAs.SelectedItem = oSaveAs.Items.First(Function(i) i.Text = "Save Copy")
                     oSaveAsButton.PerformClick()
                     Dim oCopy As WaveSum = DirectCast(oEditor.ActiveWave, WaveSum)
                     ' The copy gets its own GUID but keeps the name, the parts and the samples.
                     Assert.NotEqual(oSum.GUID, oCopy.GUID)
                     Assert.Equal("Organ", oCopy.Name)
                     Assert.Equal(oSum.Items.Count, oCopy.Items.Count)
                     Assert.Equal(oSum.Samples, oCopy.Samples)
                     ' The copy is written to WaveFormPath as a file named after its GUID with
                     ' ".xml".
                     Assert.True(File.Exists(JALVANO.Library.WaveFormPath & oCopy.GUID.ToString & ".xml"))

                     ' Save as Sample: a sample with the same samples is saved and edited.
                     oSaveAs.SelectedItem = oSaveAs.Items.First(Function(i) i.Text = "Save as Sample")
                     oSaveAsButton.PerformClick()
                     Dim oSample As WaveSample = DirectCast(oEditor.ActiveWave, WaveSample)
                     Assert.Equal(oCopy.Samples, oSample.Samples)
                     Assert.True(JALVANO.Library.GetLib.Contains(oSample))

                     ' Closing with changes asks; Cancel keeps the editor, No discards the change.
                     Dim afChanged As Single() = oSample.Samples
                     ' The first sample is set to 1 and handed to SetSource, which gives the
                     ' editor an unsaved change for the close prompt to find.
                     afChanged(0) = 1
                     oSample.SetSource(afChanged)
                     ' While each Using block is open, AnswerMessageBoxes answers the prompt with
                     ' the given result.
                     Using AnswerMessageBoxes(DialogResult.Cancel)
                         oEditor.Close()
                     End Using
                     ' Cancel stops the close, so the form stays alive.
                     Assert.False(oEditor.IsDisposed, "disposed")
                     Using AnswerMessageBoxes(DialogResult.No)
                         oEditor.Close()
                     End Using
                     Assert.True(oEditor.IsDisposed)
                     ' After No, the sample's first value equals the copy's again, so the edit was
                     ' thrown away.
                     Assert.Equal(oCopy.Samples(0), oSample(0))

                     ' The closed editor no longer follows the wave, so renaming it in the library works.
                     OpenContextMenu(oMain.glLibrary, oSample)
                     oMain.tsiRename.PerformClick()
                     RenameInPlace(oMain.glLibrary, "Renamed")
                     Assert.Equal("Renamed", oSample.Name)
                 End Sub)
    End Sub
End Class
