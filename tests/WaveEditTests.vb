Imports JALVANO

Public Class WaveEditTests
    <Fact>
    Public Sub NewWaveformMenusOpenTheEditorForEachType()
        WithMain(Sub(oMain)
                     ' Keys are in menu order; both New Waveform menus must list exactly these
                     ' items in it.
                     Dim oExpected As New Dictionary(Of String, Type) From {{"Noise", GetType(WaveNoise)}, {"Sample", GetType(WaveSample)}, {"Transformation", GetType(WaveTransform)}, {"Complex Waveform", GetType(WaveSum)}}
                     For Each oMenu As ToolStripMenuItem In {oMain.tsiNewWaveformMain, oMain.tsiNewWaveform}
                         Assert.Equal(oExpected.Keys, oMenu.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
                         For Each oItem As ToolStripItem In oMenu.DropDownItems
                             ' The count before each click shows that the click opens exactly one
                             ' new MDI child.
                             Dim iCount As Integer = oMain.MdiChildren.Length
                             oItem.PerformClick()
                             Assert.Equal(iCount + 1, oMain.MdiChildren.Length)
                             Dim oEditor As frmWaveEdit = WaveEditor(oMain)
                             ' IsType needs the exact type, not a subclass.
                             Assert.IsType(oExpected(oItem.Text), oEditor.ActiveWave)
                             Assert.Equal(oEditor.ActiveWave.Name, oEditor.WaveNameEdit.txtName.Text)
                             ' Each property panel shows only for its own wave type; a sample
                             ' shows none of them.
                             Assert.Equal(TypeOf oEditor.ActiveWave Is WaveNoise, oEditor.WaveNoiseProperties.Visible)
                             Assert.Equal(TypeOf oEditor.ActiveWave Is WaveSum, oEditor.WaveSumEdit.Visible)
                             Assert.Equal(TypeOf oEditor.ActiveWave Is WaveTransform, oEditor.WaveTransformEdit.Visible)
                         Next
                     Next
                     ' Each new wave is a wave of its own, not the menu's template.
                     Dim aoWaves As WaveAbstract() = oMain.MdiChildren.OfType(Of frmWaveEdit).Select(Function(f) f.ActiveWave).ToArray
                     ' Distinct GUIDs show each click made a new wave, even when the same item is
                     ' clicked in both menus.
                     Assert.Equal(aoWaves.Length, aoWaves.Select(Function(w) w.GUID).Distinct.Count)
                 End Sub)
    End Sub

    <Fact>
    Public Sub SampleEditingDrawsErasesUndoesRedoesZoomsNormalizesAdjustsAndReducesQuality()
        WithMain(Sub(oMain)
                     Dim oEditor As frmWaveEdit = NewWave(oMain, "Sample")
                     Dim oView As WaveFormEdit = oEditor.WaveFormView
                     Dim oWave As WaveSample = DirectCast(oEditor.ActiveWave, WaveSample)
                     Dim oPicture As Control = oView.WaveDisplay.picWave
                     ' The middle row of the picture is the zero line; rows above it are positive
                     ' values.
                     Dim iMiddle As Integer = oPicture.ClientSize.Height \ 2

                     ' Draw a stroke high above the middle line: the samples there rise.
                     oView.rbDraw.Checked = True
                     ' Row 5 is near the top, so the stroke draws samples near the maximum.
                     Drag(oPicture, New Point(10, 5), New Point(60, 5))
                     Dim afDrawn As Single() = oWave.Samples
                     Assert.True(afDrawn.Max > 0.5F)
                     Assert.True(oView.btnUndo.Enabled)

                     ' Erase part of the stroke: those samples go back to zero.
                     oView.rbErase.Checked = True
                     ' Erasing along the middle line over the same columns sets those samples back
                     ' to zero.
                     Drag(oPicture, New Point(10, iMiddle), New Point(60, iMiddle))
                     Assert.True(oWave.Samples.Max < afDrawn.Max)

                     ' A stroke to the last column draws the last samples at the stroke's height.
                     oView.rbDraw.Checked = True
                     ' A quarter of the height is halfway between the zero line and the top, so a
                     ' value of about 0.5.
                     Dim iQuarter As Integer = iMiddle \ 2
                     Dim iLast As Integer = oView.WaveDisplay.WaveWidth - 1
                     Drag(oPicture, New Point(iLast - 40, iQuarter), New Point(iLast, iQuarter))
                     ' A level stroke gives the last sample the same value as the one 19 samples
                     ' before it.
                     Assert.Equal(oWave(oWave.Size - 20), oWave(oWave.Size - 1))
                     Assert.InRange(oWave(oWave.Size - 1), 0.4F, 0.6F)
                     ' A stroke that runs past the right edge stops there, and is drawn without an error.
                     Raise(oPicture, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, iLast - 40, iQuarter, 0))
                     ' The move ends 5 pixels past the last column.
                     Raise(oPicture, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, iLast + 5, iQuarter, 0))
                     ' Pumping lets the form handle its messages and timers while the button is
                     ' still down.
                     Pump(100)
                     Raise(oPicture, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, iLast + 5, iQuarter, 0))
                     Assert.Equal(oWave(oWave.Size - 20), oWave(oWave.Size - 1))
                     ' These two undos take back the two strokes at the right edge.
                     oView.btnUndo.PerformClick()
                     oView.btnUndo.PerformClick()

                     ' This third undo takes back the erase, so the samples are those of the first
                     ' stroke again.
                     oView.btnUndo.PerformClick()
                     Assert.Equal(afDrawn, oWave.Samples)
                     Assert.True(oView.btnRedo.Enabled)
                     oView.btnRedo.PerformClick()
                     Assert.True(oWave.Samples.Max < afDrawn.Max)
                     ' After the redo, this undo leaves the wave as the first stroke drew it.
                     oView.btnUndo.PerformClick()

                     oView.btnZoomIn.PerformClick()
                     Assert.Equal("150%", oView.lblZoomLevel.Text)
                     oView.btnZoomOut.PerformClick()
                     Assert.Equal("100%", oView.lblZoomLevel.Text)
                     ' Zoom out is disabled at 100%, the lowest level.
                     Assert.False(oView.btnZoomOut.Enabled)

                     ' A wave that starts on a positive sample is rotated to start where it rises.
                     Dim afHalf(oWave.Size - 1) As Single
                     For i As Integer = 0 To oWave.Size - 1
                         ' A sine at half amplitude, shifted by 100 samples so the wave doesn't
                         ' start at its rising zero.
                         afHalf(i) = CSng(0.5 * Math.Sin(2 * Math.PI * (i + 100) / oWave.Size))
                     Next
                     oWave.SetSource(afHalf)
                     oView.btnNormalize.PerformClick()
                     ' Normalizing scales the peak to 1, compared to three decimals.
                     Assert.Equal(1.0F, oWave.Samples.Max(Function(s) Math.Abs(s)), 3)
                     oView.btnAdjustStart.PerformClick()
                     ' After the adjustment the wave starts at or above zero and ends below it, so
                     ' it starts where it rises.
                     Assert.True(oWave(0) >= 0 AndAlso oWave(oWave.Size - 1) < 0)

                     ' Reduce quality to 32 samples a wave: the wave becomes 32 steps.
                     Using WhenOpen(Of frmReduceQuality)(Sub(oDialog)
                                                             ' Index 0 of the box is the 32-sample choice;
                                                             ' WhenOpen's timer fills and confirms the dialog
                                                             ' once it is visible.
                                                             oDialog.cbMaxSamples.SelectedIndex = 0
                                                             oDialog.btnOK.PerformClick()
                                                         End Sub)
                         oView.btnReduceQuality.PerformClick()
                     End Using
                     ' 32 distinct values mean the wave is now 32 flat steps.
                     Assert.Equal(32, oWave.Samples.Distinct.Count)
                     ' The undo tooltip names the last action.
                     Assert.Equal("Undo Reduce Waveform Quality", oEditor.ToolTip.GetToolTip(oView.btnUndo))

                     ' A history with no action yet has nothing to undo or redo.
                     Dim oHistory As New WaveEditHistory(oWave)
                     Assert.False(oHistory.Redo())
                     Assert.False(oHistory.Undo())

                     ' Save Copy with the draw tool chosen: the next stroke draws into the copy.
                     Dim oSaveAs As SplitButton = oEditor.WaveEditButtons.sbSaveAs
                     ' Choosing Save Copy and clicking the split button's main button saves a copy
                     ' and makes it the editor's wave.
                     oSaveAs.SelectedItem = oSaveAs.Items.First(Function(i) i.Text = "Save Copy")
                     oSaveAs.Controls.OfType(Of NiceButton).First(Function(b) b.Name = "nbItem").PerformClick()
                     Dim oCopy As WaveAbstract = oEditor.ActiveWave
                     Assert.NotSame(oWave, oCopy)
                     Dim afCopy As Single() = oCopy.Samples
                     oView.rbDraw.Checked = True
                     ' Drawing still works after the copy, and the stroke changes the copy rather
                     ' than the original.
                     Drag(oPicture, New Point(10, iMiddle \ 4), New Point(60, iMiddle \ 4))
                     Assert.NotEqual(afCopy, oCopy.Samples)
                 End Sub)
    End Sub
End Class
