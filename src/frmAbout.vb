' Shows an about dialog titled with the application version, with a text area showing one file
' read from beside the executable. Each radio button names its file in its Tag, and checking one
' makes the shared handler load that file through ReadFile.
Imports System.IO

Public Class frmAbout

    Private Sub lnkNAudio_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkNAudio.LinkClicked
        Process.Start("https://github.com/naudio/NAudio")
    End Sub

    Private Sub lnkIssues_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkIssues.LinkClicked
        Process.Start("https://tracker.example/sample-owner/waveform-manager-app/issues/")
    End Sub

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = "About MIRAVEX Waveform Manager (Version: " & My.Application.Info.Version.ToString & ")"
        ' Setting this on load raises the shared handler, so the readme appears without a click.
        rbReadme.Checked = True
    End Sub

    Private Function ReadFile(Name As String) As String
        If File.Exists(Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), Name)) Then
            ' Line feeds become CRLF and doubled CRLFs collapse, so "a\n\nb" shows as "a", "b" on
            ' adjacent lines.
            Return File.ReadAllText(Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), Name)).Replace(vbLf, vbCrLf).Replace(vbCrLf & vbCrLf, vbCrLf)
        Else
            Return "File " & Name & " does not exist."
        End If
    End Function

    Private Sub rb_CheckedChanged(sender As Object, e As EventArgs) Handles rbReadme.CheckedChanged, rbContributing.CheckedChanged, rbLicense.CheckedChanged, rbChangelog.CheckedChanged
        ' The Tag must hold a file name.
        lblLicense.Text = ReadFile(DirectCast(sender, Control).Tag.ToString)
    End Sub

End Class
