<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lnkNAudio = New System.Windows.Forms.LinkLabel()
        Me.lnkIssues = New System.Windows.Forms.LinkLabel()
        Me.lblLicense = New NiceScrollLabel()
        Me.rbReadme = New NiceButton()
        Me.rbContributing = New NiceButton()
        Me.rbLicense = New NiceButton()
        Me.rbChangelog = New NiceButton()
        Me.SuspendLayout()
        '
        'lnkNAudio
        '
        Me.lnkNAudio.BackColor = System.Drawing.Color.Transparent
        Me.lnkNAudio.LinkArea = New System.Windows.Forms.LinkArea(121, 32)
        Me.lnkNAudio.Location = New System.Drawing.Point(9, 446)
        Me.lnkNAudio.Name = "lnkNAudio"
        Me.lnkNAudio.Size = New System.Drawing.Size(577, 43)
        Me.lnkNAudio.TabIndex = 5
        Me.lnkNAudio.TabStop = True
        Me.lnkNAudio.Text = "MIRAVEX Waveform Manager uses the NAudio library for wave output and FFT/IFFT tr" & _
    "ansformations. NAudio is available from https://github.com/naudio/NAudio."
        Me.lnkNAudio.UseCompatibleTextRendering = True
        '
        'lnkIssues
        '
        Me.lnkIssues.BackColor = System.Drawing.Color.Transparent
        Me.lnkIssues.LinkArea = New System.Windows.Forms.LinkArea(44, 65)
        Me.lnkIssues.Location = New System.Drawing.Point(9, 408)
        Me.lnkIssues.Name = "lnkIssues"
        Me.lnkIssues.Size = New System.Drawing.Size(387, 38)
        Me.lnkIssues.TabIndex = 6
        Me.lnkIssues.TabStop = True
        Me.lnkIssues.Text = "Please submit issues or feature requests at https://tracker.example/sample-owner/wa" & _
    "veform-manager-app/issues/."
        Me.lnkIssues.UseCompatibleTextRendering = True
        '
        'lblLicense
        '
        Me.lblLicense.BackColor = System.Drawing.Color.Transparent
        Me.lblLicense.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblLicense.Image = Nothing
        Me.lblLicense.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.lblLicense.Location = New System.Drawing.Point(9, 49)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(619, 141)
        Me.lblLicense.TabIndex = 9
        Me.lblLicense.UseCustomBackColor = True
        Me.lblLicense.UseCustomForeColor = False
        '
        'rbReadme
        '
        Me.rbReadme.Checked = False
        Me.rbReadme.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbReadme.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rbReadme.Image = Nothing
        Me.rbReadme.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.rbReadme.Location = New System.Drawing.Point(9, 12)
        Me.rbReadme.Name = "rbReadme"
        Me.rbReadme.Size = New System.Drawing.Size(98, 31)
        Me.rbReadme.Style = NiceButton.NiceButtonStyle.RadioButton
        Me.rbReadme.TabIndex = 10
        Me.rbReadme.Tag = "README.md"
        Me.rbReadme.Text = "Readme"
        Me.rbReadme.UseCustomBackColor = False
        Me.rbReadme.UseCustomForeColor = False
        '
        'rbContributing
        '
        Me.rbContributing.Checked = False
        Me.rbContributing.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbContributing.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rbContributing.Image = Nothing
        Me.rbContributing.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.rbContributing.Location = New System.Drawing.Point(113, 12)
        Me.rbContributing.Name = "rbContributing"
        Me.rbContributing.Size = New System.Drawing.Size(98, 31)
        Me.rbContributing.Style = NiceButton.NiceButtonStyle.RadioButton
        Me.rbContributing.TabIndex = 11
        Me.rbContributing.Tag = "CONTRIBUTING.md"
        Me.rbContributing.Text = "Contributing"
        Me.rbContributing.UseCustomBackColor = False
        Me.rbContributing.UseCustomForeColor = False
        '
        'rbLicense
        '
        Me.rbLicense.Checked = False
        Me.rbLicense.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbLicense.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rbLicense.Image = Nothing
        Me.rbLicense.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.rbLicense.Location = New System.Drawing.Point(217, 12)
        Me.rbLicense.Name = "rbLicense"
        Me.rbLicense.Size = New System.Drawing.Size(98, 31)
        Me.rbLicense.Style = NiceButton.NiceButtonStyle.RadioButton
        Me.rbLicense.TabIndex = 12
        Me.rbLicense.Tag = "LICENSE"
        Me.rbLicense.Text = "License"
        Me.rbLicense.UseCustomBackColor = False
        Me.rbLicense.UseCustomForeColor = False
        '
        'rbChangelog
        '
        Me.rbChangelog.Checked = False
        Me.rbChangelog.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbChangelog.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rbChangelog.Image = Nothing
        Me.rbChangelog.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.rbChangelog.Location = New System.Drawing.Point(321, 12)
        Me.rbChangelog.Name = "rbChangelog"
        Me.rbChangelog.Size = New System.Drawing.Size(98, 31)
        Me.rbChangelog.Style = NiceButton.NiceButtonStyle.RadioButton
        Me.rbChangelog.TabIndex = 13
        Me.rbChangelog.Tag = "CHANGELOG"
        Me.rbChangelog.Text = "Changelog"
        Me.rbChangelog.UseCustomBackColor = False
        Me.rbChangelog.UseCustomForeColor = False
        '
        'frmAbout
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImage = Global.JALVANO.My.Resources.Resources.JALVANO_Splash
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(640, 480)
        Me.Controls.Add(Me.rbChangelog)
        Me.Controls.Add(Me.rbLicense)
        Me.Controls.Add(Me.rbContributing)
        Me.Controls.Add(Me.rbReadme)
        Me.Controls.Add(Me.lblLicense)
        Me.Controls.Add(Me.lnkIssues)
        Me.Controls.Add(Me.lnkNAudio)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(646, 505)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(646, 505)
        Me.Name = "frmAbout"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About MIRAVEX Waveform Manager"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lnkNAudio As LinkLabel
    Friend WithEvents lnkIssues As LinkLabel
    Friend WithEvents lblLicense As NiceScrollLabel
    Friend WithEvents rbReadme As NiceButton
    Friend WithEvents rbContributing As NiceButton
    Friend WithEvents rbLicense As NiceButton
    Friend WithEvents rbChangelog As NiceButton
End Class
