Imports JALVANO

Public Class WaveROMTests
    ''' <summary>
    ''' Looks up a wave by name in the library's first group; First throws if that name is absent.
    ''' </summary>
    Private Shared Function Basic(Name As String) As WaveAbstract
        Return JALVANO.Library.GetLib.First.Cast(Of WaveAbstract).First(Function(w) w.Name = Name)
    End Function

    ''' <summary>
    ''' Clicks the format's menu item by its text and returns the last wave ROM child window, which
    ''' is taken to be the one just opened.
    ''' </summary>
    Private Shared Function NewROM(Main As frmMDIMain, Format As String) As frmWaveROM
        Main.tsiNewWaveROM.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = Format).PerformClick()
        Return Main.MdiChildren.OfType(Of frmWaveROM).Last
    End Function

    <Fact>
    Public Sub NewWaveROMIsFilledRenamedSmoothedSavedAndReopened()
        ' StartMain and CloseMain are called here directly, instead of through WithMain, so the
        ' library can be restarted after the main window has closed.
        OnUI(Sub()
                 Dim oMain As frmMDIMain = StartMain()
                 Try
                     ' The New Wave ROM menu lists the name of each format, in the same order as
                     ' DWGSFormat.All.
                     Assert.Equal(DWGSFormat.All.Select(Function(f) f.Name), oMain.tsiNewWaveROM.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
                     Dim oEditor As frmWaveROM = NewROM(oMain, "DW8000")
                     Dim oROM As DWGSROM = oEditor.WaveROM
                     Dim oBanks As GroupListBox = oEditor.glBanks
                     ' A DW8000 ROM shows two banks, Lower and Upper.
                     Assert.Equal({"Lower", "Upper"}, oBanks.Groups.Select(Function(g) g.Name))
                     Dim oLower As DWGSBank = oROM(0)
                     Dim oUpper As DWGSBank = oROM(1)

                     ' Drops: on a bank header into its first free slot, on a slot into that slot.
                     DropOn(oBanks, Basic("Sine"), oLower)
                     DropOn(oBanks, Basic("Square"), oLower)
                     Assert.Equal({"Sine", "Square", "[Empty]"}, {oLower(0).Name, oLower(1).Name, oLower(2).Name})
                     ' A drop on a slot goes into that slot, here Upper slot 3, while the earlier
                     ' slots stay free.
                     DropOn(oBanks, Basic("Triangle"), oUpper(3))
                     Assert.Same(Basic("Triangle"), oUpper(3).Source)
                     ' The leading "*" marks the ROM as changed but not saved.
                     Assert.StartsWith("*", oEditor.Text)

                     ' The Select Waveform dialog, by double-click and by the menu.
                     Using WhenOpen(Of frmSelectWaveform)(Sub(oDialog)
                                                              oDialog.SelectedItem = Basic("Square")
                                                              oDialog.nbOK.PerformClick()
                                                          End Sub)
                         Dim oRow As Rectangle = oBanks.GetItemRectangle(oUpper(0))
                         ' The double-click is placed 5 pixels inside Upper slot 0's row, so it
                         ' hits that row.
                         Raise(oBanks, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, oRow.X + 5, oRow.Y + 5, 0))
                         Assert.Same(Basic("Square"), oUpper(0).Source)
                         OpenContextMenu(oBanks, oUpper(1))
                         oEditor.tsmSelectWaveform.PerformClick()
                         Assert.Same(Basic("Square"), oUpper(1).Source)
                     End Using

                     ' Rename and remove a slot.
                     OpenContextMenu(oBanks, oLower(1))
                     oEditor.tmsRename.PerformClick()
                     RenameInPlace(oBanks, "Hollow")
                     Assert.Equal("Hollow", oLower(1).Name)
                     OpenContextMenu(oBanks, oUpper(1))
                     oEditor.tmsRemove.PerformClick()
                     ' Removing a slot puts WaveSample.EMPTY in as its source, and the slot itself
                     ' stays.
                     Assert.Equal(WaveSample.EMPTY, oUpper(1).Source)

                     ' Smoothing for the whole ROM, then for one bank from the menu.
                     Dim oNone As DWGSSmoothing = DWGSSmoothing.All.First(Function(s) s.Name = "None")
                     Dim oHeavy As DWGSSmoothing = DWGSSmoothing.All.First(Function(s) s.Name = "DWGS-Default (heavy)")
                     ' These bytes are taken under the smoothing the ROM had before, so the change
                     ' to None must alter what GetBytes returns.
                     Dim abMedium As Byte() = oLower(0).GetBytes
                     oEditor.cbSmoothing.SelectedItem = oNone
                     Assert.Same(oNone, oLower(0).Smoothing)
                     Assert.NotEqual(abMedium, oLower(0).GetBytes)
                     ' The menu is opened on the Upper bank, so choosing Heavy sets only that
                     ' bank's slots, and Lower keeps None.
                     OpenContextMenu(oBanks, oUpper)
                     oEditor.tmsSmoothingType.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = oHeavy.Name).PerformClick()
                     Assert.Same(oHeavy, oUpper(3).Smoothing)
                     Assert.Same(oNone, oLower(0).Smoothing)

                     TypeInto(oEditor.txtWaveROMName, "Pads")
                     ' After saving, the save button is disabled and the ROM sits in the library's
                     ' last group.
                     oEditor.btnSave.PerformClick()
                     Assert.Equal("Pads", oROM.Name)
                     Assert.False(oEditor.btnSave.Enabled)
                     Assert.Contains(oROM, oMain.glLibrary.Groups.Last.Cast(Of IGroupItem))

                     ' Closing after a change asks; No puts the saved state back.
                     oEditor.txtWaveROMName.Text = "Changed"
                     DropOn(oBanks, Basic("Sine"), oUpper(7))
                     Using AnswerMessageBoxes(DialogResult.No)
                         oEditor.Close()
                     End Using
                     Assert.True(oEditor.IsDisposed)

                     ' Reopen it from the library.
                     OpenContextMenu(oMain.glLibrary, oROM)
                     oMain.tsiEditItem.PerformClick()
                     Dim oReopened As frmWaveROM = oMain.MdiChildren.OfType(Of frmWaveROM).Single
                     Assert.Same(oROM, oReopened.WaveROM)
                     ' Upper slot 7 is empty again, so the drop made before closing was undone by
                     ' answering No.
                     Assert.Equal(WaveSample.EMPTY, oROM(1)(7).Source)
                 Finally
                     ' CloseMain runs in Finally, so the main window closes even when a check
                     ' fails.
                     CloseMain(oMain)
                 End Try

                 ' After a restart the ROM is in the library with its name, slots and names.
                 RestartLibrary()
                 Dim oLoaded As DWGSROM = JALVANO.Library.GetLib.WaveROMs.Cast(Of DWGSROM).Single(Function(r) r.Name = "Pads")
                 Assert.Equal("DW8000", oLoaded.Format.Name)
                 Assert.Equal("Hollow", oLoaded(0)(1).Name)
                 ' The renamed Lower slot 1 still holds Square's samples, and Upper slot 3 still
                 ' refers to Triangle by its GUID.
                 Assert.Equal(Basic("Square").Samples, oLoaded(0)(1).Source.Samples)
                 Assert.Equal(Basic("Triangle").GUID, oLoaded(1)(3).Source.GUID)
                 Assert.Equal(WaveSample.EMPTY, oLoaded(1)(1).Source)
             End Sub)
    End Sub

    <Fact>
    Public Sub LibraryAddsToTheOpenWaveROMAlsoAfterARestart()
        OnUI(Sub()
                 Dim oMain As frmMDIMain = StartMain()
                 ' The GUID is declared outside the first Try so that it is still available in the
                 ' second session, where the reloaded ROM is found by it.
                 Dim oGuid As Guid
                 Try
                     Dim oEditor As frmWaveROM = NewROM(oMain, "DW6000")
                     oGuid = oEditor.WaveROM.GUID
                     ' The ROM editor is activated first, so Add To from the library menu targets
                     ' this ROM.
                     oEditor.Activate()
                     OpenContextMenu(oMain.glLibrary, Basic("Square"))
                     Assert.True(oMain.tsiAddTo.Enabled)
                     oMain.tsiAddTo.PerformClick()
                     ' In a new ROM the first free slot is bank 0, slot 0.
                     Assert.Same(Basic("Square"), oEditor.WaveROM(0)(0).Source)
                     oEditor.btnSave.PerformClick()
                     oEditor.Close()
                 Finally
                     CloseMain(oMain)
                 End Try

                 RestartLibrary()
                 oMain = StartMain()
                 Try
                     Dim oROM As DWGSROM = JALVANO.Library.GetLib.WaveROMs.Cast(Of DWGSROM).Single(Function(r) r.GUID = oGuid)
                     OpenContextMenu(oMain.glLibrary, oROM)
                     oMain.tsiEditItem.PerformClick()
                     Dim oEditor As frmWaveROM = oMain.MdiChildren.OfType(Of frmWaveROM).Single
                     oEditor.Activate()
                     OpenContextMenu(oMain.glLibrary, Basic("Sine"))
                     oMain.tsiAddTo.PerformClick()
                     ' Slot 0 still holds Square after the restart, so the next add lands in slot
                     ' 1. The comparison uses GUIDs because the objects were reloaded.
                     Assert.Equal(Basic("Sine").GUID, oROM(0)(1).Source.GUID)
                 Finally
                     CloseMain(oMain)
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub WavesAndBanksAddedToTheLibraryFromAWaveROMStayAfterARestart()
        OnUI(Sub()
                 Dim oMain As frmMDIMain = StartMain()
                 ' This wave is put into slot 2 below and must still be in the library after the
                 ' restart.
                 Dim oWave As New WaveSample("From ROM", {0.1F, 0.9F, -0.9F, -0.1F})
                 Dim oBankCopy As DWGSBank
                 Try
                     Dim oEditor As frmWaveROM = NewROM(oMain, "DW6000")
                     Dim oBank As DWGSBank = oEditor.WaveROM(0)
                     oBank.SetWave(2, oWave)
                     ' The slot is given a name that differs from its wave's name, and the restart
                     ' check expects that slot name to survive.
                     oBank(2).Name = "Slot Name"
                     OpenContextMenu(oEditor.glBanks, oBank(2))
                     Assert.True(oEditor.tmsAddToLibrary.Enabled)
                     oEditor.tmsAddToLibrary.PerformClick()
                     OpenContextMenu(oEditor.glBanks, oBank)
                     ' Adding the bank stores a copy of it, not the bank object itself.
                     oEditor.tmsAddToLibrary.PerformClick()
                     ' The copy is taken to be the last bank in the library.
                     oBankCopy = JALVANO.Library.GetLib.WaveBanks.Cast(Of DWGSBank).Last
                     Assert.NotSame(oBank, oBankCopy)

                     ' Drag and drop of a slot and a bank into the library does the same.
                     Dim oDropped As New WaveSample("Dropped", {0.5F, -0.5F})
                     oBank.SetWave(3, oDropped)
                     ' Both drops go onto the library's first group, one with a slot and one with
                     ' a bank.
                     DropOn(oMain.glLibrary, oBank(3), oMain.glLibrary.Groups.First)
                     DropOn(oMain.glLibrary, oBank, oMain.glLibrary.Groups.First)
                     ' After the menu add and the drop, the library holds two banks.
                     Assert.Equal(2, JALVANO.Library.GetLib.WaveBanks.Count)
                     Assert.True(JALVANO.Library.GetLib.Contains(oDropped))
                 Finally
                     CloseMain(oMain)
                 End Try

                 RestartLibrary()
                 Dim oLibrary As JALVANO.Library = JALVANO.Library.GetLib
                 Assert.True(oLibrary.Contains(oWave))
                 ' The "Dropped" wave is found in the group whose ContentType is WaveSample.
                 Assert.True(oLibrary.Contains(oLibrary.First(Function(c) c.ContentType Is GetType(WaveSample)).Cast(Of WaveAbstract).First(Function(w) w.Name = "Dropped")))
                 Dim oBankAgain As DWGSBank = oLibrary.WaveBanks.Cast(Of DWGSBank).First(Function(b) b.GUID = oBankCopy.GUID)
                 Assert.Equal("Slot Name", oBankAgain(2).Name)
                 Assert.Equal(oWave.Samples, oBankAgain(2).Source.Samples)
                 Assert.Equal(2, oLibrary.WaveBanks.Count)
             End Sub)
    End Sub
End Class
