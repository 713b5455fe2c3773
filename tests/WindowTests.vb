Imports JALVANO

Public Class WindowTests
    <Fact>
    Public Sub WindowsMenuListsTheOpenWindowsFocusesThemAndArrangesThem()
        WithMain(Sub(oMain)
                     Dim oFirst As frmWaveEdit = NewWave(oMain, "Noise")
                     Dim oSecond As frmWaveEdit = NewWave(oMain, "Sample")
                     ' The drop-down is opened and closed before its items are read, the way a
                     ' real open would happen, so the window entries get filled in.
                     oMain.mnuWindows.ShowDropDown()
                     oMain.mnuWindows.HideDropDown()
                     Dim asItems As String() = oMain.mnuWindows.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray
                     ' The expected items are the four arrange commands, a separator with empty
                     ' text, and then the window titles in the order the windows were opened.
                     Assert.Equal({oMain.tsiArrangeIcons.Text, oMain.tsiCascade.Text, oMain.tsiTileHorizontally.Text, oMain.tsiTileVertically.Text, "", oFirst.Text, oSecond.Text}, asItems)
                     ' Item 5 is the first window's entry, and clicking it brings that window into
                     ' focus.
                     oMain.mnuWindows.DropDownItems(5).PerformClick()
                     Pump(50)
                     Assert.Same(oFirst, oMain.ActiveMdiChild)

                     oMain.tsiTileVertically.PerformClick()
                     ' Tiling vertically puts the windows side by side, and tiling horizontally
                     ' stacks them.
                     Assert.Equal(oFirst.Top, oSecond.Top)
                     Assert.NotEqual(oFirst.Left, oSecond.Left)
                     oMain.tsiTileHorizontally.PerformClick()
                     Assert.Equal(oFirst.Left, oSecond.Left)
                     Assert.NotEqual(oFirst.Top, oSecond.Top)
                     oMain.tsiCascade.PerformClick()
                     Assert.NotEqual(oFirst.Location, oSecond.Location)
                     oFirst.WindowState = FormWindowState.Minimized
                     oMain.tsiArrangeIcons.PerformClick()
                     ' Arranging icons leaves the minimised window minimised.
                     Assert.Equal(FormWindowState.Minimized, oFirst.WindowState)
                 End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersionAndTheReadme()
        OnUI(Sub()
                 ' Under the test host the program's folder is the host's, so the README that the
                 ' build puts beside the program is put beside the host for this test.
                 Dim sReadme As String = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "README.md"))
                 Dim sBeside As String = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "README.md")
                 ' The README is written only when none is there yet, and only a file written here
                 ' is deleted afterwards.
                 Dim bCopied As Boolean = Not File.Exists(sBeside)
                 If bCopied Then File.WriteAllText(sBeside, sReadme)
                 Dim oMain As frmMDIMain = StartMain()
                 Try
                     Dim sText As String = Nothing
                     Dim sTitle As String = Nothing
                     Using WhenOpen(Of frmAbout)(Sub(oAbout)
                                                     sText = oAbout.lblLicense.Text
                                                     sTitle = oAbout.Text
                                                     oAbout.Close()
                                                 End Sub)
                         oMain.mnuAbout.PerformClick()
                     End Using
                     Assert.StartsWith("# JALVANO", sReadme)
                     ' The expected text turns LF into CRLF and then collapses doubled CRLFs. For
                     ' example, "a\n\nb" becomes "a\r\n\r\nb" and then "a\r\nb".
                     Assert.Equal(sReadme.Replace(vbLf, vbCrLf).Replace(vbCrLf & vbCrLf, vbCrLf), sText)
                     ' The dialog's title contains the assembly version.
                     Assert.Contains(GetType(frmAbout).Assembly.GetName.Version.ToString, sTitle)
                 Finally
                     CloseMain(oMain)
                     If bCopied Then File.Delete(sBeside)
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub UnhandledErrorShowsItsMessageAndStackAndClosesTheApplication()
        OnUI(Sub()
                 Dim oError As Exception
                 ' The exception is thrown and caught so that it has a stack trace that names this
                 ' test, which the check on the shown text relies on.
                 Try
                     Throw New InvalidOperationException("Wave went wrong")
                 Catch ex As Exception
                     oError = ex
                 End Try
                 Dim sShown As String = Nothing
                 Dim sCopied As String = Nothing
                 ' The True argument asks for the application to exit, and the check at the end
                 ' shows it is still set after Close Application.
                 Dim oArgs As New ApplicationServices.UnhandledExceptionEventArgs(True, oError)
                 Dim oApplication As New JALVANO.My.MyApplication
                 Using WhenOpen(Of frmException)(Sub(oDialog)
                                                     sShown = oDialog.txtException.Text
                                                     ' The copy button must put exactly the shown text on
                                                     ' the clipboard.
                                                     oDialog.btnCopy.PerformClick()
                                                     sCopied = Clipboard.GetText
                                                     oDialog.btnCloseApplication.PerformClick()
                                                 End Sub)
                     Raise(oApplication, "OnUnhandledException", oArgs)
                 End Using
                 ' The application's handler also catches this thread's errors; later tests must not.
                 GetType(ApplicationServices.WindowsFormsApplicationBase).GetEvent("UnhandledException").RemoveEventHandler(oApplication,
                     [Delegate].CreateDelegate(GetType(ApplicationServices.UnhandledExceptionEventHandler), oApplication, "MyApplication_UnhandledException"))
                 ' The shown text is the message, then CRLF, then the stack.
                 Assert.StartsWith("Wave went wrong" & vbCrLf, sShown)
                 Assert.Contains("at JALVANO.Tests.WindowTests", sShown)
                 Assert.Equal(sShown, sCopied)
                 Assert.True(oArgs.ExitApplication)
             End Sub)
    End Sub
End Class
