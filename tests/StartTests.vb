Imports JALVANO

Public Class StartTests
    <Fact>
    Public Sub MainFormShowsTheLibraryGroupsWithTheBasicWaves()
        ' WithMain waits until the library panel has groups, so they can be read at once.
        WithMain(Sub(oMain)
                     Dim asGroups As String() = oMain.glLibrary.Groups.Select(Function(g) g.Name).ToArray
                     ' The groups must appear in exactly this order.
                     Assert.Equal({"Basic Waveforms", "Samples", "Complex Waveforms", "Noise", "Transformations", "DWGS WaveBanks", "DWGS WaveROMs"}, asGroups)
                     Dim oBasic As IGroup = oMain.glLibrary.Groups.First
                     ' Names are sorted before comparing, so only which basic waves are there is
                     ' checked, not their order.
                     Assert.Equal({"Sine", "Square", "Triangle"}, oBasic.Select(Function(w) w.Name).OrderBy(Function(n) n).ToArray)
                     Assert.True(oMain.pnoRoll.Visible)
                     Assert.Contains(oMain.mnuMain.Items.Cast(Of ToolStripItem), Function(i) i.Text = "Windows")
                 End Sub)
    End Sub
End Class
