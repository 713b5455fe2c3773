''' <summary>
''' Shows an exception's message and stack trace in a text box filled by the constructor, so the
''' caller must pass a non-null exception. Buttons copy that text to the clipboard or close the
''' form, and a link opens the issue tracker.
''' </summary>
Public Class frmException

    Public Sub New(e As Exception)
        InitializeComponent()
        txtException.Text = e.Message & vbCrLf & e.StackTrace
    End Sub


    Private Sub btnCloseApplication_Click(sender As Object, e As EventArgs) Handles btnCloseApplication.Click
        Me.Close()
    End Sub

    Private Sub btnCopy_Click(sender As Object, e As EventArgs) Handles btnCopy.Click
        ' SetText throws on an empty string, which the user leaves by clearing the text.
        If txtException.Text.Length > 0 Then Clipboard.SetText(txtException.Text)
    End Sub


    Private Sub lblLink_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblLink.LinkClicked
        Process.Start("https://tracker.example/sample-owner/waveform-manager-app/issues/")

    End Sub
End Class
