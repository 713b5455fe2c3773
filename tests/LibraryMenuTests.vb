Imports JALVANO

''' <summary>
''' Each check drives the live main form against waves that were saved to the library folders first,
''' so the list shows them and their files can be read back.
''' </summary>
Public Class LibraryMenuTests
    <Fact>
    Public Sub LibraryMenuRenamesViewsEditsAndShowsTooltipsAndDropsAddWaves()
        OnUI(Sub()
                 Dim oAlpha As New WaveSample("Alpha", {0.2F, -0.2F})
                 Dim oBeta As New WaveSample("Beta", {0.4F, -0.4F})
                 For Each oWave As WaveSample In {oAlpha, oBeta}
                     ' Each sample is added and saved before the form starts, so its file under
                     ' WaveFormPath exists and can be reloaded after a rename.
                     JALVANO.Library.GetLib.Add(oWave)
                     oWave.Save()
                 Next
                 Dim oMain As frmMDIMain = StartMain()
                 Try
                     Dim oList As GroupListBox = oMain.glLibrary

                     ' Rename by the menu renames and saves the right-clicked item, not the selected one.
                     oList(oList.Groups.GroupOf(oBeta)) = True
                     ' Selecting Beta but right-clicking Alpha makes the selection and the clicked
                     ' row differ, so the asserts show which one the rename acts on.
                     oList.SelectedItem = oBeta
                     OpenContextMenu(oList, oAlpha)
                     ' The menu text carries the item's type and its quoted name.
                     Assert.Equal("Rename Sample ""Alpha""", oMain.tsiRename.Text)
                     oMain.tsiRename.PerformClick()
                     RenameInPlace(oList, "Gamma")
                     Assert.Equal("Gamma", oAlpha.Name)
                     Assert.Equal("Beta", oBeta.Name)
                     ' Loading the file named by the GUID proves the new name was saved, not only
                     ' set in memory.
                     Assert.Equal("Gamma", WaveAbstract.LoadWave(JALVANO.Library.WaveFormPath & oAlpha.GUID.ToString & ".xml").Name)

                     ' F2 renames the selected item.
                     Raise(oList, "OnKeyUp", New KeyEventArgs(Keys.F2))
                     ' Beta is still selected after the menu rename, so F2 must act on Beta.
                     RenameInPlace(oList, "Delta")
                     Assert.Equal("Delta", WaveAbstract.LoadWave(JALVANO.Library.WaveFormPath & oBeta.GUID.ToString & ".xml").Name)

                     ' A basic wave is viewed, a sample edited, each in the wave editor.
                     Dim oSine As WaveAbstract = JALVANO.Library.GetLib.First.Cast(Of WaveAbstract).First(Function(w) w.Name = "Sine")
                     OpenContextMenu(oList, oSine)
                     ' A basic wave can't be renamed, and its edit item reads View rather than
                     ' Edit.
                     Assert.False(oMain.tsiRename.Enabled)
                     Assert.Equal("View Basic Waveform ""Sine""", oMain.tsiEditItem.Text)
                     oMain.tsiEditItem.PerformClick()
                     ' Assert.Same checks that the editor holds the library's own instance.
                     Assert.Same(oSine, WaveEditor(oMain).ActiveWave)
                     OpenContextMenu(oList, oAlpha)
                     Assert.Equal("Edit Sample ""Gamma""", oMain.tsiEditItem.Text)
                     oMain.tsiEditItem.PerformClick()
                     Assert.Same(oAlpha, WaveEditor(oMain).ActiveWave)

                     ' Hovering over a row shows its name and type.
                     Dim oRow As Rectangle = oList.GetItemRectangle(oAlpha)
                     ' The point lies 5 pixels inside Alpha's row, so the hover hits that row.
                     Raise(oList, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, oRow.X + 5, oRow.Y + 5, 0))
                     Assert.Equal("Gamma (Sample)", oMain.ToolTip.GetToolTip(oList))

                     ' A transformation dropped in from elsewhere is added and saved with its source.
                     Dim oSource As New WaveSample("Source", {0.9F, 0.1F, -0.9F})
                     ' The source is not in the library yet; only the transform refers to it.
                     Dim oTransform As New WaveTransform(oSource) With {.Repetitions = 3}
                     ' Dropping on the first group's row stands for a drag from another window.
                     DropOn(oList, oTransform, oList.Groups.First)
                     Assert.True(JALVANO.Library.GetLib.Contains(oTransform))
                     ' The source is added along with the transform, and both get files.
                     Assert.True(JALVANO.Library.GetLib.Contains(oSource))
                     Assert.True(File.Exists(JALVANO.Library.WaveFormPath & oTransform.GUID.ToString & ".xml"))
                     Assert.True(File.Exists(JALVANO.Library.WaveFormPath & oSource.GUID.ToString & ".xml"))
                     Assert.Contains(oTransform, oList.Items.Cast(Of Object))
                 Finally
                     ' Closing answers No to any save prompt, so the open editors don't block the
                     ' next test.
                     CloseMain(oMain)
                 End Try
             End Sub)
    End Sub
End Class
