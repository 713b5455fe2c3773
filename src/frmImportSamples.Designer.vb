<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportSamples
    Inherits ToolTipForm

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
        Me.components = New System.ComponentModel.Container()
        Me.lblImport = New System.Windows.Forms.Label()
        Me.ofdImport = New System.Windows.Forms.OpenFileDialog()
        Me.lblFileFormat = New System.Windows.Forms.Label()
        Me.lblSampleCount = New System.Windows.Forms.Label()
        Me.mnuPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.cbFileFormat = New JALVANO.NiceComboBox()
        Me.cbSampleCount = New JALVANO.NiceComboBox()
        Me.flImportPath = New JALVANO.BrowseLabel()
        Me.btnSelectNone = New JALVANO.NiceButton()
        Me.btnSelectAll = New JALVANO.NiceButton()
        Me.btnCancel = New JALVANO.NiceButton()
        Me.btnImport = New JALVANO.NiceButton()
        Me.glSamples = New JALVANO.GroupListBox()
        Me.mnuPopup.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblImport
        '
        Me.lblImport.AutoSize = True
        Me.lblImport.Location = New System.Drawing.Point(10, 20)
        Me.lblImport.Name = "lblImport"
        Me.lblImport.Size = New System.Drawing.Size(69, 14)
        Me.lblImport.TabIndex = 8
        Me.lblImport.Text = "Import File:"
        '
        'ofdImport
        '
        Me.ofdImport.DefaultExt = "bin"
        Me.ofdImport.Filter = "Binary Dumps (*.bin, *.hex)|*.bin;*.hex|Wave Files (*.wav)|*.wav|All Files (*.*)" &
    "|*.*"
        Me.ofdImport.Title = "Select Import File"
        '
        'lblFileFormat
        '
        Me.lblFileFormat.AutoSize = True
        Me.lblFileFormat.Enabled = False
        Me.lblFileFormat.Location = New System.Drawing.Point(10, 54)
        Me.lblFileFormat.Name = "lblFileFormat"
        Me.lblFileFormat.Size = New System.Drawing.Size(70, 14)
        Me.lblFileFormat.TabIndex = 12
        Me.lblFileFormat.Text = "File Format:"
        '
        'lblSampleCount
        '
        Me.lblSampleCount.AutoSize = True
        Me.lblSampleCount.Enabled = False
        Me.lblSampleCount.Location = New System.Drawing.Point(10, 88)
        Me.lblSampleCount.Name = "lblSampleCount"
        Me.lblSampleCount.Size = New System.Drawing.Size(87, 14)
        Me.lblSampleCount.TabIndex = 15
        Me.lblSampleCount.Text = "Sample Count:"
        '
        'mnuPopup
        '
        Me.mnuPopup.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.mnuPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmRename})
        Me.mnuPopup.Name = "mnuPopup"
        Me.mnuPopup.Size = New System.Drawing.Size(175, 34)
        '
        'tsmRename
        '
        Me.tsmRename.Image = My.Resources.Resources.Action_Rename
        Me.tsmRename.Name = "tsmRename"
        Me.tsmRename.Size = New System.Drawing.Size(174, 30)
        Me.tsmRename.Text = "Rename Waveform"
        '
        'cbFileFormat
        '
        Me.cbFileFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbFileFormat.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbFileFormat.DataSource = Nothing
        Me.cbFileFormat.DisplayMember = Nothing
        Me.cbFileFormat.Enabled = False
        Me.cbFileFormat.Image = Nothing
        Me.cbFileFormat.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.cbFileFormat.ItemHeight = 0
        Me.cbFileFormat.Location = New System.Drawing.Point(103, 50)
        Me.cbFileFormat.MaxDropDownItems = 8
        Me.cbFileFormat.Name = "cbFileFormat"
        Me.cbFileFormat.SelectedIndex = -1
        Me.cbFileFormat.SelectedItem = Nothing
        Me.cbFileFormat.Size = New System.Drawing.Size(491, 24)
        Me.cbFileFormat.TabIndex = 19
        '
        'cbSampleCount
        '
        Me.cbSampleCount.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbSampleCount.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbSampleCount.DataSource = Nothing
        Me.cbSampleCount.DisplayMember = Nothing
        Me.cbSampleCount.Enabled = False
        Me.cbSampleCount.Image = Nothing
        Me.cbSampleCount.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.cbSampleCount.ItemHeight = 0
        Me.cbSampleCount.Location = New System.Drawing.Point(103, 84)
        Me.cbSampleCount.MaxDropDownItems = 8
        Me.cbSampleCount.Name = "cbSampleCount"
        Me.cbSampleCount.SelectedIndex = -1
        Me.cbSampleCount.SelectedItem = Nothing
        Me.cbSampleCount.Size = New System.Drawing.Size(491, 24)
        Me.cbSampleCount.TabIndex = 16
        '
        'flImportPath
        '
        Me.flImportPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flImportPath.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.flImportPath.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.flImportPath.Description = "Select Import Folder"
        Me.flImportPath.Image = Nothing
        Me.flImportPath.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.flImportPath.IsFolderBrowser = False
        Me.flImportPath.Location = New System.Drawing.Point(103, 16)
        Me.flImportPath.Name = "flImportPath"
        Me.flImportPath.SelectedFolder = ""
        Me.flImportPath.ShowNewFolderButton = True
        Me.flImportPath.Size = New System.Drawing.Size(491, 24)
        Me.flImportPath.TabIndex = 11
        '
        'btnSelectNone
        '
        Me.btnSelectNone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSelectNone.Checked = False
        Me.btnSelectNone.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectNone.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSelectNone.Image = My.Resources.Resources.Import_UncheckAll
        Me.btnSelectNone.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnSelectNone.Location = New System.Drawing.Point(139, 452)
        Me.btnSelectNone.Name = "btnSelectNone"
        Me.btnSelectNone.Size = New System.Drawing.Size(120, 32)
        Me.btnSelectNone.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnSelectNone.TabIndex = 5
        Me.btnSelectNone.Text = "Select None"
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSelectAll.Checked = False
        Me.btnSelectAll.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelectAll.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnSelectAll.Image = My.Resources.Resources.Import_CheckAll
        Me.btnSelectAll.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnSelectAll.Location = New System.Drawing.Point(13, 452)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(120, 32)
        Me.btnSelectAll.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnSelectAll.TabIndex = 4
        Me.btnSelectAll.Text = "Select All"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Checked = False
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnCancel.Image = My.Resources.Resources.Action_Close
        Me.btnCancel.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnCancel.Location = New System.Drawing.Point(474, 452)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(120, 32)
        Me.btnCancel.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Close"
        '
        'btnImport
        '
        Me.btnImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImport.Checked = False
        Me.btnImport.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnImport.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnImport.Image = My.Resources.Resources.Action_ImportSound
        Me.btnImport.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnImport.Location = New System.Drawing.Point(348, 452)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(120, 32)
        Me.btnImport.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnImport.TabIndex = 2
        Me.btnImport.Text = "Import"
        '
        'glSamples
        '
        Me.glSamples.AllowDrag = False
        Me.glSamples.AllowDrop = True
        Me.glSamples.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.glSamples.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.glSamples.CheckBoxes = True
        Me.glSamples.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.glSamples.ContextMenuStrip = Me.mnuPopup
        Me.glSamples.DataSource = Nothing
        Me.glSamples.DisplayMember = "Name"
        Me.glSamples.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.glSamples.Expandable = False
        Me.glSamples.FormattingEnabled = False
        Me.glSamples.HeaderHeight = 25
        Me.glSamples.Image = Nothing
        Me.glSamples.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.glSamples.IntegralHeight = False
        Me.glSamples.ItemAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.glSamples.ItemHeight = 48
        Me.glSamples.Location = New System.Drawing.Point(13, 118)
        Me.glSamples.Name = "glSamples"
        Me.glSamples.SelectedIndex = -1
        Me.glSamples.SelectedItem = Nothing
        Me.glSamples.Size = New System.Drawing.Size(581, 328)
        Me.glSamples.Sorted = False
        Me.glSamples.TabIndex = 10
        Me.glSamples.TopIndex = -1
        '
        'frmImportSamples
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(610, 496)
        Me.Controls.Add(Me.cbFileFormat)
        Me.Controls.Add(Me.cbSampleCount)
        Me.Controls.Add(Me.lblSampleCount)
        Me.Controls.Add(Me.lblFileFormat)
        Me.Controls.Add(Me.flImportPath)
        Me.Controls.Add(Me.lblImport)
        Me.Controls.Add(Me.btnSelectNone)
        Me.Controls.Add(Me.btnSelectAll)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.glSamples)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimumSize = New System.Drawing.Size(534, 410)
        Me.Name = "frmImportSamples"
        Me.Text = "Import Samples"
        Me.mnuPopup.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnImport As NiceButton
    Friend WithEvents btnCancel As NiceButton
    Friend WithEvents btnSelectAll As NiceButton
    Friend WithEvents btnSelectNone As NiceButton
    Friend WithEvents lblImport As System.Windows.Forms.Label
    Friend WithEvents ofdImport As System.Windows.Forms.OpenFileDialog
    Friend WithEvents glSamples As GroupListBox
    Friend WithEvents flImportPath As BrowseLabel
    Friend WithEvents lblFileFormat As System.Windows.Forms.Label
    Friend WithEvents cbSampleCount As NiceComboBox
    Friend WithEvents lblSampleCount As System.Windows.Forms.Label
    Friend WithEvents mnuPopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmRename As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents cbFileFormat As NiceComboBox
End Class
