''' <summary>
''' Saves and reloads the settings after changing only LastExportPath, then checks that two colour
''' settings never read before the save come back with their values. The path is a new temporary
''' folder name, so a stale value can't pass.
''' </summary>
Public Class SettingsTests
    <Fact>
    Public Sub SavedSettingKeepsTheColoursThatWereNeverRead()
        OnUI(Sub()
                 Dim oSettings As JALVANO.My.MySettings = JALVANO.My.MySettings.Default
                 Dim sFolder As String = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString)
                 oSettings.LastExportPath = sFolder
                 oSettings.Save()
                 oSettings.Reload()
                 Assert.Equal(sFolder, oSettings.LastExportPath)
                 Assert.Equal(Color.DodgerBlue, oSettings.Draw_Item_Background)
                 Assert.Equal(Color.FromArgb(30, 30, 60), oSettings.WaveSelectionBackDark)
             End Sub)
    End Sub
End Class
