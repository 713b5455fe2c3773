Public Class frmException

    Public Sub New(e As Exception)
        InitializeComponent()
        ' Only the top-level message and stack trace are shown.
        txtException.Text = e.Message & vbCrLf & e.StackTrace
    End Sub


    Private Sub btnCloseApplication_Click(sender As Object, e As EventArgs) Handles btnCloseApplication.Click
        Me.Close()
    End Sub

    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        ' The text always holds at least vbCrLf, so SetText is never given an empty string.
        Clipboard.SetText(txtException.Text)
    End Sub


    Private Sub lblLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblLink.LinkClicked
        Process.Start("https://tracker.example/sample-owner/waveform-manager-app/issues/")

    End Sub
End Class
