Imports JALVANO

Public Class ImportTests
    ''' <summary>
    ''' A fresh GUID folder lets the file keep the given name without clashing with other runs.
    ''' </summary>
    Private Shared Function TempFile(Name As String, Data As Byte()) As String
        Dim sFolder As String = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString)
        Directory.CreateDirectory(sFolder)
        Dim sPath As String = Path.Combine(sFolder, Name)
        File.WriteAllBytes(sPath, Data)
        Return sPath
    End Function

    Private Shared Function RomDump() As Byte()
        ' A 32768-byte dump where each byte is (i * 7 + i \ 256) And 255. For i = 300 this gives
        ' 2101 And 255, which is 53.
        Dim abData(32767) As Byte
        For i As Integer = 0 To abData.Length - 1
            abData(i) = CByte((i * 7 + i \ 256) And 255)
        Next
        Return abData
    End Function

    Private Shared Function WaveFile() As String
        ' Creates an empty file only to get a unique path; the writer below overwrites it.
        Dim sPath As String = TempFile("tone.wav", {})
        Using oWriter As New NAudio.Wave.WaveFileWriter(sPath, New NAudio.Wave.WaveFormat(44100, 16, 1))
            For i As Integer = 0 To 255
                ' 256 mono 16-bit samples make one sine cycle peaking at 0.5.
                oWriter.WriteSample(CSng(0.5 * Math.Sin(2 * Math.PI * i / 256)))
            Next
        End Using
        Return sPath
    End Function

    <Fact>
    Public Sub ImportSamplesReadsEachFormatPreviewsRenamesAndImportsIntoTheLibrary()
        OnUI(Sub()
                 Dim sDump As String = TempFile("rom.bin", RomDump())
                 Dim oMain As frmMDIMain = StartMain()
                 Try
                     oMain.tsiImportSamples.PerformClick()
                     Dim oImport As frmImportSamples = oMain.MdiChildren.OfType(Of frmImportSamples).Single
                     Dim oBrowse As NiceButton = oImport.flImportPath.Controls.OfType(Of NiceButton).Single
                     ' Answers the open-file dialog with the dump when Browse shows it.
                     Using AnswerFileDialog(oImport.ofdImport, sDump)
                         oBrowse.PerformClick()
                     End Using
                     ' The waves read from the file appear as one group in the list.
                     Dim oGroup As CollectionWave = DirectCast(oImport.glSamples.Groups.Single, CollectionWave)
                     ' The expected wave count of each format for the 32 KB dump. Generic 8 Bit,
                     ' for example, gives 64 waves of 512 bytes each.
                     Dim oCounts As New Dictionary(Of String, Integer) From {
                         {"Korg DWGS (DW6000 + DW8000)", 4}, {"Ensoniq ESQ1 Low", 32}, {"Ensoniq ESQ1 High", 87},
                         {"Generic 8 Bit", 64}, {"Generic 16 Bit (Big Endian)", 32}, {"Generic 16 Bit (Little Endian)", 32}}
                     Assert.Equal(oCounts.Keys, oImport.cbFileFormat.Items.Cast(Of ImportFormat).Select(Function(f) f.Name))
                     For Each oFormat As ImportFormat In oImport.cbFileFormat.Items.Cast(Of ImportFormat).ToArray
                         oImport.cbFileFormat.SelectedItem = oFormat
                         Assert.Equal(oCounts(oFormat.Name), oGroup.Count)
                         ' The sample-count box is enabled only for formats with a variable size.
                         Assert.Equal(oFormat.VariableSize, oImport.cbSampleCount.Enabled)
                         If oFormat.Name = "Ensoniq ESQ1 High" Then
                             Assert.Equal("rom BELL (5)", oGroup(7).Name)
                             ' FORMT3 (5) is the formant block that FORMT1 (3) also reads.
                             Dim oWaves As WaveAbstract() = oGroup.Cast(Of WaveAbstract).ToArray
                             ' Both named waves must hold the same samples.
                             Assert.Equal(oWaves.First(Function(w) w.Name = "rom FORMT1 (3)").Samples, oWaves.First(Function(w) w.Name = "rom FORMT3 (5)").Samples)
                         End If
                     Next

                     ' The generic formats cut the file by the sample count.
                     oImport.cbFileFormat.SelectedItem = oImport.cbFileFormat.Items.Cast(Of ImportFormat).First(Function(f) f.Name = "Generic 8 Bit")
                     ' Cutting the 32768 bytes into 2048-byte waves gives 16 waves.
                     oImport.cbSampleCount.SelectedItem = "2048"
                     Assert.Equal(16, oGroup.Count)
                     ' Waves are numbered from 1, so wave 2 starts at byte 2048, and its sample 3
                     ' comes from byte 2051.
                     Assert.Equal(Converter.AsFloat(RomDump(2048 + 3)), oGroup(2)(3))

                     ' Select All counts a wave that was checked already once, and unchecking it
                     ' afterwards leaves it out.
                     oImport.glSamples.CheckedItems.Add(oGroup(1))
                     oImport.btnSelectAll.PerformClick()
                     Assert.Equal("Import (16 of 16)", oImport.btnImport.Text)
                     oImport.glSamples.CheckedItems.Remove(oGroup(1))
                     ' Unchecking one wave after Select All leaves 15 of the 16.
                     Assert.Equal("Import (15 of 16)", oImport.btnImport.Text)
                     oImport.btnSelectNone.PerformClick()
                     ' With nothing checked, Import is disabled.
                     Assert.False(oImport.btnImport.Enabled)

                     ' Selecting a waveform previews it in the main window's display.
                     Dim oFirst As WaveAbstract = oGroup(1)
                     oImport.glSamples.SelectedItem = oFirst
                     Assert.Same(oFirst, oMain.WaveDisplay.Wave)

                     OpenContextMenu(oImport.glSamples, oFirst)
                     ' Rename is reached through the list's context menu, opened on the wave.
                     oImport.tsmRename.PerformClick()
                     RenameInPlace(oImport.glSamples, "Imported One")
                     Assert.Equal("Imported One", oFirst.Name)

                     oImport.glSamples.CheckedItems.Add(oFirst)
                     oImport.glSamples.CheckedItems.Add(oGroup(2))
                     ' Answers the message shown after the import with OK.
                     Using AnswerMessageBoxes(DialogResult.OK)
                         oImport.btnImport.PerformClick()
                     End Using
                     ' Importing closes the import form.
                     Assert.True(oImport.IsDisposed)
                     Assert.True(JALVANO.Library.GetLib.Contains(oFirst))
                     ' The imported wave is saved in the library's wave folder, named by its GUID.
                     Assert.True(File.Exists(JALVANO.Library.WaveFormPath & oFirst.GUID.ToString & ".xml"))
                     ' The main window's library list shows the new wave.
                     Assert.Contains(oFirst, oMain.glLibrary.Items.Cast(Of Object))
                 Finally
                     CloseMain(oMain)
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub ImportersAcceptTheirFilesOnly()
        Dim sDump As String = TempFile("rom.bin", RomDump())
        Dim sWave As String = WaveFile()
        Dim sSmall As String = TempFile("small.bin", New Byte(999) {})
        ' Collects, in the order of ImportFormat.All, the names of the formats that accept a path.
        Dim oAccepting As Func(Of String, String()) = Function(sPath) ImportFormat.All.Where(Function(f) f(sPath)).Select(Function(f) f.Name).ToArray
        ' The ROM dump is accepted by every format except Wave File.
        Assert.Equal({"Korg DWGS (DW6000 + DW8000)", "Ensoniq ESQ1 Low", "Ensoniq ESQ1 High", "Generic 8 Bit", "Generic 16 Bit (Big Endian)", "Generic 16 Bit (Little Endian)"}, oAccepting(sDump))
        ' A WAV file is taken by Wave File and the generic formats, but not by the ROM formats.
        Assert.Equal({"Wave File", "Generic 8 Bit", "Generic 16 Bit (Big Endian)", "Generic 16 Bit (Little Endian)"}, oAccepting(sWave))
        ' A 1000-byte file is accepted only by the generic formats.
        Assert.Equal({"Generic 8 Bit", "Generic 16 Bit (Big Endian)", "Generic 16 Bit (Little Endian)"}, oAccepting(sSmall))
        ' A path that does not exist is accepted by no format.
        Assert.Empty(oAccepting(sSmall & ".missing"))
        ' Reading the small file with the first format fails.
        Assert.False(ImportFormat.All.First.Read(sSmall, 512))
    End Sub

    <Fact>
    Public Sub WaveFileIsReadWithItsSamplesAndName()
        Dim oFormat As ImportFormat = ImportFormat.All.First(Function(f) f.Name = "Wave File")
        Assert.True(oFormat.Read(WaveFile(), 512))
        ' Waveforms are numbered from 1, so this is the first wave read.
        Dim oWave As WaveAbstract = oFormat.Waveforms(1)
        ' The wave is named after the file, without its extension.
        Assert.Equal("tone", oWave.Name)
        Assert.Equal(0.5F, oWave.Samples.Max, 2)
        ' The tone starts at sin 0, so its first sample is 0.
        Assert.Equal(0.0F, oWave(0), 3)

        ' A stereo file is read with both its channels.
        Dim sStereo As String = TempFile("stereo.wav", {})
        Using oWriter As New NAudio.Wave.WaveFileWriter(sStereo, New NAudio.Wave.WaveFormat(44100, 16, 2))
            For i As Integer = 0 To 255
                oWriter.WriteSample(0.5F)
                ' Each frame holds +0.5 on one channel and -0.5 on the other.
                oWriter.WriteSample(-0.5F)
            Next
        End Using
        Assert.True(oFormat.Read(sStereo, 512))
        Assert.Equal(0.5F, oFormat.Waveforms(1).Samples.Max, 2)
        ' Both values survive the read; mixing the two channels into one would give 0 throughout.
        Assert.Equal(-0.5F, oFormat.Waveforms(1).Samples.Min, 2)
    End Sub

    <Fact>
    Public Sub StretchedImportsStayBetweenTheSamplesTheyAreReadFrom()
        ' A 256-byte ramp read as one 8-bit wave is stretched to the wave's length.
        Dim abRamp(255) As Byte
        For i As Integer = 0 To 255
            ' Byte i holds i, so the file is a ramp from 0 to 255.
            abRamp(i) = CByte(i)
        Next
        Dim oFormat As ImportFormat = ImportFormat.All.First(Function(f) f.Name = "Generic 8 Bit")
        ' A sample count of 256 reads the whole file as one wave.
        Assert.True(oFormat.Read(TempFile("ramp.bin", abRamp), 256))
        Dim oRamp As WaveAbstract = oFormat.Waveforms(1)
        ' The wave is longer than the 256 bytes it was read from.
        Assert.True(oRamp.Size > 256)
        Assert.InRange(oRamp.Samples.Min, -1.0F, 1.0F)
        Assert.InRange(oRamp.Samples.Max, -1.0F, 1.0F)
        ' A position between two samples lies between their values.
        Assert.Equal((Converter.AsFloat(100) + Converter.AsFloat(101)) / 2, oRamp(100.5F / 256), 4)
    End Sub

    <Fact>
    Public Sub SixteenBitImportsReadTheirOwnByteOrder()
        ' 0x8000 is the middle of the 16-bit range, and 0x0080 is near its bottom.
        Dim abData(1023) As Byte
        For i As Integer = 0 To abData.Length - 1 Step 2
            abData(i) = &H0
            abData(i + 1) = &H80
        Next
        ' The same file is read with both byte orders, so only the order explains the difference
        ' in results.
        Dim sPath As String = TempFile("words.bin", abData)
        Dim oLittle As ImportFormat = ImportFormat.All.First(Function(f) f.Name = "Generic 16 Bit (Little Endian)")
        Assert.True(oLittle.Read(sPath, 512))
        ' Every word is identical, so any index serves; read little-endian, the bytes give the
        ' middle of the range, 0.
        Assert.Equal(0.0F, oLittle.Waveforms(1)(10), 3)
        Dim oBig As ImportFormat = ImportFormat.All.First(Function(f) f.Name = "Generic 16 Bit (Big Endian)")
        Assert.True(oBig.Read(sPath, 512))
        ' Read big-endian, the same bytes fall near the bottom of the range, about -1.
        Assert.Equal(-1.0F, oBig.Waveforms(1)(10), 2)
    End Sub
End Class
