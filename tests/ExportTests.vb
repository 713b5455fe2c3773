Imports JALVANO

Public Class ExportTests
    <Fact>
    Public Sub ExportDialogPreviewsAndWritesTheFilesAndRemembersItsChoices()
        OnUI(Sub()
                 ' A folder named by a new GUID keeps each run's export files apart.
                 Dim sFolder As String = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString)
                 Directory.CreateDirectory(sFolder)
                 ' With no remembered export path, the dialog must fall back to
                 ' Library.ExportPath, as checked below.
                 JALVANO.My.MySettings.Default.LastExportPath = ""
                 Dim oMain As frmMDIMain = StartMain()
                 Try
                     ' Picks the DW8000 entry of the New WaveROM menu; the new editor is taken as
                     ' the last MDI child.
                     oMain.tsiNewWaveROM.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.Text = "DW8000").PerformClick()
                     Dim oEditor As frmWaveROM = oMain.MdiChildren.OfType(Of frmWaveROM).Last
                     ' The first category the library enumerates is its basic waveforms, and Sine
                     ' is looked up there by name.
                     Dim oSine As WaveAbstract = JALVANO.Library.GetLib.First.Cast(Of WaveAbstract).First(Function(w) w.Name = "Sine")
                     ' Drops the sine onto the first bank of the new ROM, so the export has a wave
                     ' to write.
                     DropOn(oEditor.glBanks, oSine, oEditor.WaveROM(0))
                     ' The slash and asterisk are there to check the file names: the expected
                     ' names below show them dropped, giving "LeadSet".
                     oEditor.txtWaveROMName.Text = "Lead/Set*"
                     oEditor.btnSave.PerformClick()
                     oEditor.btnExport.PerformClick()
                     Dim oExport As frmExportROM = Application.OpenForms.OfType(Of frmExportROM).Single
                     Assert.Equal(JALVANO.Library.ExportPath, oExport.flExportPath.SelectedFolder)
                     ' A DW8000 export lists its four bank files, with their suffixes, and the
                     ' cheat-sheet PNG, one per line.
                     Assert.Equal("LeadSet_T70.bin" & vbNewLine & "LeadSet_T71.bin" & vbNewLine & "LeadSet_CB4.bin" & vbNewLine & "LeadSet_CB5.bin" & vbNewLine & "LeadSet.png", oExport.lblFiles.Text)
                     Assert.Equal("Lower", oExport.lblBankFontInfo.Text)
                     Assert.Equal("Sine", oExport.lblWaveFontInfo.Text)

                     ' The preview opens fitted into its window; the buttons zoom it.
                     oExport.btnPreviewCheatSheet.PerformClick()
                     ' Gives the preview form time to open and for its Shown handler to fit the
                     ' picture.
                     Pump(100)
                     Dim oPreview As frmPreview = Application.OpenForms.OfType(Of frmPreview).Single
                     Dim oSheet As Image = oPreview.picPreview.Image
                     Dim oFormat As CheatSheetFormat = oEditor.WaveROM.Format.CheatSheetFormat
                     ' The sheet is drawn at 300 pixels per unit of the format's width, matching
                     ' the 300 dpi the preview form describes.
                     Assert.Equal(CInt(oFormat.Width * 300), oSheet.Width)
                     Dim oFitted As Size = oPreview.picPreview.Size
                     ' ZoomToFit scales by the smaller of the two panel-to-image ratios, so the
                     ' picture fits inside the panel in both directions.
                     Assert.True(oFitted.Width <= oPreview.pnlPreview.ClientSize.Width AndAlso oFitted.Height <= oPreview.pnlPreview.ClientSize.Height)
                     ' One side fills the panel exactly. With a 600 by 400 panel and a 2550 by
                     ' 3300 sheet, the ratios are about 0.235 and 0.121; the smaller gives about
                     ' 309 by 400, so the height matches.
                     Assert.True(oFitted.Width = oPreview.pnlPreview.ClientSize.Width OrElse oFitted.Height = oPreview.pnlPreview.ClientSize.Height)
                     ' Zooming in multiplies both sides by 1.25, e.g. a width of 309 becomes 386.
                     oPreview.nbZoomIn.PerformClick()
                     Assert.True(oPreview.picPreview.Width > oFitted.Width)
                     oPreview.nbZoomOut.PerformClick()
                     ' Two steps out after one step in end below the fitted size: 386 goes to 309,
                     ' then to 247.
                     oPreview.nbZoomOut.PerformClick()
                     Assert.True(oPreview.picPreview.Width < oFitted.Width)
                     oPreview.nbZoomToFit.PerformClick()
                     ' ZoomToFit works from the image's own size, not the current one, so it
                     ' returns exactly to the fitted size.
                     Assert.Equal(oFitted, oPreview.picPreview.Size)
                     oPreview.Close()

                     ' A non-default line colour, to be checked after the dialog is opened again.
                     oExport.picLineColor.BackColor = Color.Red
                     oExport.flExportPath.SelectedFolder = sFolder
                     ' Answers any message box shown during the export with OK, so the click does
                     ' not wait on a dialog.
                     Using AnswerMessageBoxes(DialogResult.OK)
                         oExport.btnExport.PerformClick()
                     End Using
                     For Each sSuffix As String In {"T70", "T71", "CB4", "CB5"}
                         ' Each bank file holds four waves of 8192 bytes, as the DW8000 layout in
                         ' the theory below also shows.
                         Assert.Equal(4 * 8192, New FileInfo(Path.Combine(sFolder, "LeadSet_" & sSuffix & ".bin")).Length)
                     Next
                     ' The written PNG has the same pixel size as the sheet shown in the preview.
                     Assert.Equal(oSheet.Size, Image.FromFile(Path.Combine(sFolder, "LeadSet.png")).Size)
                     oExport.Close()

                     ' The next export starts with the choices of the last one; Default restores the colours.
                     oEditor.btnExport.PerformClick()
                     ' The filter leaves out the closed dialog from the first export and picks the
                     ' newly opened one.
                     oExport = Application.OpenForms.OfType(Of frmExportROM).Single(Function(f) Not f.IsDisposed)
                     ' The remembered folder comes back with a trailing separator added.
                     Assert.Equal(sFolder & Path.DirectorySeparatorChar, oExport.flExportPath.SelectedFolder)
                     Assert.Equal(Color.Red.ToArgb, oExport.picLineColor.BackColor.ToArgb)
                     oExport.btnDefault.PerformClick()
                     ' Default restores the line colour stored as the settings default.
                     Assert.Equal(JALVANO.My.MySettings.Default.DefaultCheatSheetLineColor, oExport.picLineColor.BackColor)
                     oExport.Close()
                 Finally
                     CloseMain(oMain)
                 End Try
             End Sub)
    End Sub

    ''' <summary>
    ''' Each case gives a format and its file layout: a suffix, then the slot numbers written into
    ''' that file in order.
    ''' </summary>
    <Theory>
    <InlineData("DW6000", "30:0,1,2,3 29:4,5,6,7")>
    <InlineData("DW8000", "T70:0,1,2,3 T71:4,5,6,7 CB4:8,9,10,11 CB5:12,13,14,15")>
    <InlineData("DWLUTION 1.0", "30B:0,1,2,3,8,9,10,11,16,17,18,19,24,25,26,27,32,33,34,35,40,41,42,43,48,49,50,51,56,57,58,59 29B:4,5,6,7,12,13,14,15,20,21,22,23,28,29,30,31,36,37,38,39,44,45,46,47,52,53,54,55,60,61,62,63")>
    Public Sub ExportWritesEachWaveInItsFileAndPlace(Format As String, Layout As String)
        Dim oROM As New DWGSROM(DWGSFormat.ByName(Format))
        ' Slots are numbered across banks; the indexing below takes eight waves per bank, so slot
        ' 13 is bank 1, place 5.
        Dim iSlots As Integer = oROM.Format.BankCount * oROM.Format.BankSize
        For i As Integer = 0 To iSlots - 1
            Dim afSamples(63) As Single
            ' Each wave gets a +1 at one position and a -1 at another, so every slot's bytes
            ' differ. Slot 3 has +1 at 3 and -1 at 22.
            afSamples(i Mod 64) = 1
            afSamples((i * 5 + 7) Mod 64) = -1
            oROM(i \ 8).SetWave(i Mod 8, New WaveSample("w" & i, afSamples))
        Next
        Dim sFolder As String = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString)
        Directory.CreateDirectory(sFolder)
        ' Exports every bank, using X as the base name of the files.
        oROM.Export(sFolder, "X")
        Dim asFiles As String() = Layout.Split(" "c)
        ' The folder holds exactly the listed files and nothing more.
        Assert.Equal(asFiles.Length, Directory.GetFiles(sFolder).Length)
        For Each sFile As String In asFiles
            Dim abData As Byte() = File.ReadAllBytes(Path.Combine(sFolder, "X_" & sFile.Split(":"c)(0) & ".bin"))
            Dim aiWaves As Integer() = sFile.Split(":"c)(1).Split(","c).Select(Function(s) CInt(s)).ToArray
            ' A file's length is its number of waves times 8192 bytes.
            Assert.Equal(aiWaves.Length * 8192, abData.Length)
            For iPlace As Integer = 0 To aiWaves.Length - 1
                ' The wave at position iPlace must appear at byte iPlace * 8192. For DWLUTION 1.0,
                ' place 4 of file 30B holds slot 8, which is bank 1, place 0.
                Dim abExpected As Byte() = oROM(aiWaves(iPlace) \ 8)(aiWaves(iPlace) Mod 8).GetBytes
                Assert.Equal(abExpected, abData.Skip(iPlace * 8192).Take(8192).ToArray)
            Next
        Next
    End Sub

    <Fact>
    Public Sub OctaveWavesFollowTheSmoothingOfTheNearestElementThatSetsOne()
        Dim oROM As New DWGSROM(DWGSFormat.ByName("DW8000"))
        ' Slot 2 of bank 1, used to follow how smoothing is inherited.
        Dim oSlot As DWGSWaveForm = oROM(1)(2)
        oSlot.Source = New WaveBasic(WaveBasic.Waveform.Square)
        ' A slot with no smoothing set anywhere reports the default.
        Assert.Same(DWGSSmoothing.Default, oSlot.Smoothing)
        Dim abDefault As Byte() = oSlot.GetBytes
        Dim oNone As DWGSSmoothing = DWGSSmoothing.All.First(Function(s) s.Name = "None")
        ' Setting smoothing on the ROM changes what the slot writes.
        oROM.Smoothing = oNone
        Dim abNone As Byte() = oSlot.GetBytes
        Assert.NotEqual(abDefault, abNone)
        ' A bank's setting takes over for its own slots.
        oROM(1).Smoothing = DWGSSmoothing.All(2)
        Assert.Same(DWGSSmoothing.All(2), oSlot.Smoothing)
        ' Slots of other banks still follow the ROM.
        Assert.Same(oNone, oROM(0)(2).Smoothing)
        ' The slot's own setting comes before the bank's and the ROM's.
        oSlot.Smoothing = oNone
        Assert.Equal(abNone, oSlot.GetBytes)
        ' Clearing it makes the slot follow its bank again.
        oSlot.Smoothing = Nothing
        Assert.Same(DWGSSmoothing.All(2), oSlot.Smoothing)
        ' Octave 1 keeps 2048 samples, octave 8 only 512.
        Assert.Equal(2048, oSlot(0).Size)
        Assert.Equal(512, oSlot(7).Size)
    End Sub
End Class
