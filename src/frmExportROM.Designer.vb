<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmExportROM
    Inherits ToolTipForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblExportFolder = New System.Windows.Forms.Label()
        Me.lblFileNames = New System.Windows.Forms.Label()
        Me.lblFiles = New JALVANO.NiceLabel()
        Me.lblWaveformCheatSheet = New System.Windows.Forms.Label()
        Me.lblBankFont = New System.Windows.Forms.Label()
        Me.lblBankFontInfo = New JALVANO.NiceLabel()
        Me.picTextColor = New System.Windows.Forms.PictureBox()
        Me.picLineColor = New System.Windows.Forms.PictureBox()
        Me.lblLineColor = New System.Windows.Forms.Label()
        Me.picWaveText = New System.Windows.Forms.PictureBox()
        Me.picWaveColor = New System.Windows.Forms.PictureBox()
        Me.lblWaveColor = New System.Windows.Forms.Label()
        Me.fdlSelect = New System.Windows.Forms.FontDialog()
        Me.cdlSelect = New System.Windows.Forms.ColorDialog()
        Me.picBackground = New System.Windows.Forms.PictureBox()
        Me.lblBackground = New System.Windows.Forms.Label()
        Me.lblWaveFontInfo = New JALVANO.NiceLabel()
        Me.lblWaveFont = New System.Windows.Forms.Label()
        Me.btnExport = New JALVANO.NiceButton()
        Me.btnClose = New JALVANO.NiceButton()
        Me.btnDefault = New JALVANO.NiceButton()
        Me.btnPreviewCheatSheet = New JALVANO.NiceButton()
        Me.flExportPath = New JALVANO.BrowseLabel()
        CType(Me.picTextColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLineColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picWaveText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picWaveColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBackground, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblExportFolder
        '
        Me.lblExportFolder.AutoSize = True
        Me.lblExportFolder.Location = New System.Drawing.Point(8, 14)
        Me.lblExportFolder.Name = "lblExportFolder"
        Me.lblExportFolder.Size = New System.Drawing.Size(84, 14)
        Me.lblExportFolder.TabIndex = 0
        Me.lblExportFolder.Text = "Export Folder:"
        '
        'lblFileNames
        '
        Me.lblFileNames.AutoSize = True
        Me.lblFileNames.Location = New System.Drawing.Point(8, 47)
        Me.lblFileNames.Name = "lblFileNames"
        Me.lblFileNames.Size = New System.Drawing.Size(68, 14)
        Me.lblFileNames.TabIndex = 3
        Me.lblFileNames.Text = "File Names:"
        '
        'lblFiles
        '
        Me.lblFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFiles.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFiles.Image = Nothing
        Me.lblFiles.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.lblFiles.Location = New System.Drawing.Point(99, 46)
        Me.lblFiles.Name = "lblFiles"
        Me.lblFiles.Size = New System.Drawing.Size(414, 72)
        Me.lblFiles.TabIndex = 4
        Me.lblFiles.Text = "Label1"
        Me.lblFiles.UseCustomBackColor = False
        Me.lblFiles.UseCustomForeColor = False
        '
        'lblWaveformCheatSheet
        '
        Me.lblWaveformCheatSheet.AutoSize = True
        Me.lblWaveformCheatSheet.Location = New System.Drawing.Point(8, 134)
        Me.lblWaveformCheatSheet.Name = "lblWaveformCheatSheet"
        Me.lblWaveformCheatSheet.Size = New System.Drawing.Size(113, 14)
        Me.lblWaveformCheatSheet.TabIndex = 5
        Me.lblWaveformCheatSheet.Text = "CheatSheet Setup:"
        '
        'lblBankFont
        '
        Me.lblBankFont.AutoSize = True
        Me.lblBankFont.Location = New System.Drawing.Point(11, 173)
        Me.lblBankFont.Name = "lblBankFont"
        Me.lblBankFont.Size = New System.Drawing.Size(66, 14)
        Me.lblBankFont.TabIndex = 6
        Me.lblBankFont.Text = "Bank Font:"
        '
        'lblBankFontInfo
        '
        Me.lblBankFontInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBankFontInfo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBankFontInfo.Image = Nothing
        Me.lblBankFontInfo.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.lblBankFontInfo.Location = New System.Drawing.Point(99, 157)
        Me.lblBankFontInfo.Name = "lblBankFontInfo"
        Me.lblBankFontInfo.Size = New System.Drawing.Size(352, 46)
        Me.lblBankFontInfo.TabIndex = 7
        Me.lblBankFontInfo.Text = "..."
        Me.lblBankFontInfo.UseCustomBackColor = True
        Me.lblBankFontInfo.UseCustomForeColor = True
        '
        'picTextColor
        '
        Me.picTextColor.Location = New System.Drawing.Point(457, 157)
        Me.picTextColor.Name = "picTextColor"
        Me.picTextColor.Size = New System.Drawing.Size(55, 46)
        Me.picTextColor.TabIndex = 9
        Me.picTextColor.TabStop = False
        '
        'picLineColor
        '
        Me.picLineColor.Location = New System.Drawing.Point(263, 274)
        Me.picLineColor.Name = "picLineColor"
        Me.picLineColor.Size = New System.Drawing.Size(55, 46)
        Me.picLineColor.TabIndex = 11
        Me.picLineColor.TabStop = False
        '
        'lblLineColor
        '
        Me.lblLineColor.AutoSize = True
        Me.lblLineColor.Location = New System.Drawing.Point(198, 292)
        Me.lblLineColor.Name = "lblLineColor"
        Me.lblLineColor.Size = New System.Drawing.Size(59, 14)
        Me.lblLineColor.TabIndex = 10
        Me.lblLineColor.Text = "Linecolor:"
        '
        'picWaveText
        '
        Me.picWaveText.Location = New System.Drawing.Point(457, 209)
        Me.picWaveText.Name = "picWaveText"
        Me.picWaveText.Size = New System.Drawing.Size(55, 46)
        Me.picWaveText.TabIndex = 15
        Me.picWaveText.TabStop = False
        '
        'picWaveColor
        '
        Me.picWaveColor.Location = New System.Drawing.Point(86, 274)
        Me.picWaveColor.Name = "picWaveColor"
        Me.picWaveColor.Size = New System.Drawing.Size(55, 46)
        Me.picWaveColor.TabIndex = 13
        Me.picWaveColor.TabStop = False
        '
        'lblWaveColor
        '
        Me.lblWaveColor.AutoSize = True
        Me.lblWaveColor.Location = New System.Drawing.Point(12, 292)
        Me.lblWaveColor.Name = "lblWaveColor"
        Me.lblWaveColor.Size = New System.Drawing.Size(68, 14)
        Me.lblWaveColor.TabIndex = 12
        Me.lblWaveColor.Text = "Wavecolor:"
        '
        'picBackground
        '
        Me.picBackground.Location = New System.Drawing.Point(457, 274)
        Me.picBackground.Name = "picBackground"
        Me.picBackground.Size = New System.Drawing.Size(55, 46)
        Me.picBackground.TabIndex = 18
        Me.picBackground.TabStop = False
        '
        'lblBackground
        '
        Me.lblBackground.AutoSize = True
        Me.lblBackground.Location = New System.Drawing.Point(376, 292)
        Me.lblBackground.Name = "lblBackground"
        Me.lblBackground.Size = New System.Drawing.Size(75, 14)
        Me.lblBackground.TabIndex = 17
        Me.lblBackground.Text = "Background:"
        '
        'lblWaveFontInfo
        '
        Me.lblWaveFontInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblWaveFontInfo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblWaveFontInfo.Image = Nothing
        Me.lblWaveFontInfo.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.lblWaveFontInfo.Location = New System.Drawing.Point(98, 209)
        Me.lblWaveFontInfo.Name = "lblWaveFontInfo"
        Me.lblWaveFontInfo.Size = New System.Drawing.Size(353, 46)
        Me.lblWaveFontInfo.TabIndex = 20
        Me.lblWaveFontInfo.Text = "..."
        Me.lblWaveFontInfo.UseCustomBackColor = True
        Me.lblWaveFontInfo.UseCustomForeColor = True
        '
        'lblWaveFont
        '
        Me.lblWaveFont.AutoSize = True
        Me.lblWaveFont.Location = New System.Drawing.Point(11, 223)
        Me.lblWaveFont.Name = "lblWaveFont"
        Me.lblWaveFont.Size = New System.Drawing.Size(71, 14)
        Me.lblWaveFont.TabIndex = 19
        Me.lblWaveFont.Text = "Wave Font:"
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExport.Checked = False
        Me.btnExport.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExport.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnExport.Image = My.Resources.Resources.Action_Export_ROM
        Me.btnExport.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnExport.Location = New System.Drawing.Point(266, 377)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(120, 32)
        Me.btnExport.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnExport.TabIndex = 22
        Me.btnExport.Text = "Export"
        Me.btnExport.UseCustomBackColor = False
        Me.btnExport.UseCustomForeColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Checked = False
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnClose.Image = My.Resources.Resources.Action_Close
        Me.btnClose.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnClose.Location = New System.Drawing.Point(392, 377)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(120, 32)
        Me.btnClose.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnClose.TabIndex = 21
        Me.btnClose.Text = "Close"
        Me.btnClose.UseCustomBackColor = False
        Me.btnClose.UseCustomForeColor = False
        '
        'btnDefault
        '
        Me.btnDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDefault.Checked = False
        Me.btnDefault.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDefault.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnDefault.Image = My.Resources.Resources.Action_RestoreDefaults
        Me.btnDefault.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnDefault.Location = New System.Drawing.Point(11, 377)
        Me.btnDefault.Name = "btnDefault"
        Me.btnDefault.Size = New System.Drawing.Size(120, 32)
        Me.btnDefault.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnDefault.TabIndex = 23
        Me.btnDefault.Text = "Default"
        Me.btnDefault.UseCustomBackColor = False
        Me.btnDefault.UseCustomForeColor = False
        '
        'btnPreviewCheatSheet
        '
        Me.btnPreviewCheatSheet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPreviewCheatSheet.Checked = False
        Me.btnPreviewCheatSheet.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPreviewCheatSheet.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnPreviewCheatSheet.Image = My.Resources.Resources.PrintPreview
        Me.btnPreviewCheatSheet.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnPreviewCheatSheet.Location = New System.Drawing.Point(137, 377)
        Me.btnPreviewCheatSheet.Name = "btnPreviewCheatSheet"
        Me.btnPreviewCheatSheet.Size = New System.Drawing.Size(120, 32)
        Me.btnPreviewCheatSheet.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnPreviewCheatSheet.TabIndex = 24
        Me.btnPreviewCheatSheet.Text = "Preview"
        Me.btnPreviewCheatSheet.UseCustomBackColor = False
        Me.btnPreviewCheatSheet.UseCustomForeColor = False
        '
        'flExportPath
        '
        Me.flExportPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flExportPath.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.flExportPath.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.flExportPath.Description = "Select Export folder"
        Me.flExportPath.Image = Nothing
        Me.flExportPath.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.flExportPath.IsFolderBrowser = True
        Me.flExportPath.Location = New System.Drawing.Point(99, 9)
        Me.flExportPath.Name = "flExportPath"
        Me.flExportPath.SelectedFolder = ""
        Me.flExportPath.ShowNewFolderButton = True
        Me.flExportPath.Size = New System.Drawing.Size(413, 22)
        Me.flExportPath.TabIndex = 25
        Me.flExportPath.UseCustomBackColor = False
        Me.flExportPath.UseCustomForeColor = False
        '
        'frmExportROM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(527, 421)
        Me.Controls.Add(Me.flExportPath)
        Me.Controls.Add(Me.btnPreviewCheatSheet)
        Me.Controls.Add(Me.btnDefault)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblWaveFontInfo)
        Me.Controls.Add(Me.lblWaveFont)
        Me.Controls.Add(Me.picBackground)
        Me.Controls.Add(Me.lblBackground)
        Me.Controls.Add(Me.picWaveText)
        Me.Controls.Add(Me.picWaveColor)
        Me.Controls.Add(Me.lblWaveColor)
        Me.Controls.Add(Me.picLineColor)
        Me.Controls.Add(Me.lblLineColor)
        Me.Controls.Add(Me.picTextColor)
        Me.Controls.Add(Me.lblBankFontInfo)
        Me.Controls.Add(Me.lblBankFont)
        Me.Controls.Add(Me.lblWaveformCheatSheet)
        Me.Controls.Add(Me.lblFiles)
        Me.Controls.Add(Me.lblFileNames)
        Me.Controls.Add(Me.lblExportFolder)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(533, 446)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(533, 446)
        Me.Name = "frmExportROM"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export WaveROM"
        CType(Me.picTextColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLineColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picWaveText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picWaveColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBackground, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblExportFolder As Label
    Friend WithEvents lblFileNames As Label
    Friend WithEvents lblWaveformCheatSheet As Label
    Friend WithEvents lblBankFont As Label
    Friend WithEvents picTextColor As PictureBox
    Friend WithEvents picLineColor As PictureBox
    Friend WithEvents lblLineColor As Label
    Friend WithEvents picWaveText As PictureBox
    Friend WithEvents picWaveColor As PictureBox
    Friend WithEvents lblWaveColor As Label
    Friend WithEvents fdlSelect As FontDialog
    Friend WithEvents cdlSelect As ColorDialog
    Friend WithEvents picBackground As PictureBox
    Friend WithEvents lblBackground As Label
    Friend WithEvents lblWaveFont As Label
    Friend WithEvents btnExport As New NiceButton
    Friend WithEvents btnClose As New NiceButton
    Friend WithEvents btnDefault As New NiceButton
    Friend WithEvents btnPreviewCheatSheet As New NiceButton
    Friend WithEvents flExportPath As BrowseLabel
    Friend WithEvents lblFiles As NiceLabel
    Friend WithEvents lblBankFontInfo As NiceLabel
    Friend WithEvents lblWaveFontInfo As NiceLabel
End Class
