<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWaveROM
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
        Me.txtWaveROMName = New JALVANO.NiceTextBox()
        Me.btnClose = New JALVANO.NiceButton()
        Me.btnSave = New JALVANO.NiceButton()
        Me.btnExport = New JALVANO.NiceButton()
        Me.splMain = New System.Windows.Forms.SplitContainer()
        Me.glBanks = New JALVANO.GroupListBox()
        Me.cmsBank = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tmsRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmsRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSelectWaveform = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmsAddToLibrary = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep_0 = New System.Windows.Forms.ToolStripSeparator()
        Me.tmsSmoothingType = New System.Windows.Forms.ToolStripMenuItem()
        Me.glOctaveData = New JALVANO.GroupListBox()
        Me.fbExportFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.lblWaveROMName = New System.Windows.Forms.Label()
        Me.lblSmoothing = New System.Windows.Forms.Label()
        Me.cbSmoothing = New JALVANO.NiceComboBox()
        CType(Me.splMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splMain.Panel1.SuspendLayout()
        Me.splMain.Panel2.SuspendLayout()
        Me.splMain.SuspendLayout()
        Me.cmsBank.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtWaveROMName
        '
        Me.txtWaveROMName.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtWaveROMName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWaveROMName.Image = Nothing
        Me.txtWaveROMName.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.txtWaveROMName.Location = New System.Drawing.Point(119, 13)
        Me.txtWaveROMName.Name = "txtWaveROMName"
        Me.txtWaveROMName.SelectedText = ""
        Me.txtWaveROMName.SelectionLength = 0
        Me.txtWaveROMName.SelectionStart = 0
        Me.txtWaveROMName.Size = New System.Drawing.Size(232, 22)
        Me.txtWaveROMName.TabIndex = 5
        Me.txtWaveROMName.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtWaveROMName.UseCustomBackColor = False
        Me.txtWaveROMName.UseCustomForeColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Checked = False
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Image = My.Resources.Resources.Action_Close
        Me.btnClose.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnClose.Location = New System.Drawing.Point(645, 498)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(120, 32)
        Me.btnClose.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "Close"
        Me.btnClose.UseCustomBackColor = False
        Me.btnClose.UseCustomForeColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Checked = False
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSave.Image = My.Resources.Resources.Action_Save
        Me.btnSave.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnSave.Location = New System.Drawing.Point(519, 498)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(120, 32)
        Me.btnSave.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnSave.TabIndex = 7
        Me.btnSave.Text = "Save"
        Me.btnSave.UseCustomBackColor = False
        Me.btnSave.UseCustomForeColor = False
        '
        'btnExport
        '
        Me.btnExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExport.Checked = False
        Me.btnExport.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExport.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExport.Image = My.Resources.Resources.Action_Export_ROM
        Me.btnExport.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnExport.Location = New System.Drawing.Point(393, 498)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(120, 32)
        Me.btnExport.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnExport.TabIndex = 8
        Me.btnExport.Text = "Export"
        Me.btnExport.UseCustomBackColor = False
        Me.btnExport.UseCustomForeColor = False
        '
        'splMain
        '
        Me.splMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splMain.Location = New System.Drawing.Point(14, 42)
        Me.splMain.Name = "splMain"
        '
        'splMain.Panel1
        '
        Me.splMain.Panel1.Controls.Add(Me.glBanks)
        '
        'splMain.Panel2
        '
        Me.splMain.Panel2.Controls.Add(Me.glOctaveData)
        Me.splMain.Size = New System.Drawing.Size(751, 450)
        Me.splMain.SplitterDistance = 396
        Me.splMain.SplitterWidth = 5
        Me.splMain.TabIndex = 10
        '
        'glBanks
        '
        Me.glBanks.AllowDrag = True
        Me.glBanks.AllowDrop = True
        Me.glBanks.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.glBanks.CheckBoxes = False
        Me.glBanks.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.glBanks.ContextMenuStrip = Me.cmsBank
        Me.glBanks.DataSource = Nothing
        Me.glBanks.DisplayMember = "Name"
        Me.glBanks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.glBanks.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.glBanks.Expandable = True
        Me.glBanks.FormattingEnabled = False
        Me.glBanks.HeaderHeight = 25
        Me.glBanks.Image = Nothing
        Me.glBanks.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.glBanks.IntegralHeight = False
        Me.glBanks.ItemAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.glBanks.ItemHeight = 48
        Me.glBanks.Location = New System.Drawing.Point(0, 0)
        Me.glBanks.Name = "glBanks"
        Me.glBanks.SelectedIndex = -1
        Me.glBanks.SelectedItem = Nothing
        Me.glBanks.Size = New System.Drawing.Size(396, 450)
        Me.glBanks.Sorted = False
        Me.glBanks.TabIndex = 9
        Me.glBanks.TopIndex = -1
        Me.glBanks.UseCustomBackColor = False
        Me.glBanks.UseCustomForeColor = False
        '
        'cmsBank
        '
        Me.cmsBank.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.cmsBank.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tmsRename, Me.tmsRemove, Me.tsmSelectWaveform, Me.tmsAddToLibrary, Me.sep_0, Me.tmsSmoothingType})
        Me.cmsBank.Name = "mnuBank"
        Me.cmsBank.Size = New System.Drawing.Size(165, 160)
        '
        'tmsRename
        '
        Me.tmsRename.Image = My.Resources.Resources.Action_Rename
        Me.tmsRename.Name = "tmsRename"
        Me.tmsRename.Size = New System.Drawing.Size(164, 30)
        Me.tmsRename.Text = "Rename Item"
        '
        'tmsRemove
        '
        Me.tmsRemove.Image = My.Resources.Resources.Action_Delete
        Me.tmsRemove.Name = "tmsRemove"
        Me.tmsRemove.Size = New System.Drawing.Size(164, 30)
        Me.tmsRemove.Text = "Remove Item"
        '
        'tsmSelectWaveform
        '
        Me.tsmSelectWaveform.Image = My.Resources.Resources.Icon_Cursor
        Me.tsmSelectWaveform.Name = "tsmSelectWaveform"
        Me.tsmSelectWaveform.Size = New System.Drawing.Size(164, 30)
        Me.tsmSelectWaveform.Text = "Select Waveform"
        '
        'tmsAddToLibrary
        '
        Me.tmsAddToLibrary.Image = My.Resources.Resources.Action_AddToLibrary
        Me.tmsAddToLibrary.Name = "tmsAddToLibrary"
        Me.tmsAddToLibrary.Size = New System.Drawing.Size(164, 30)
        Me.tmsAddToLibrary.Text = "Add to Library"
        '
        'sep_0
        '
        Me.sep_0.Name = "sep_0"
        Me.sep_0.Size = New System.Drawing.Size(161, 6)
        '
        'tmsSmoothingType
        '
        Me.tmsSmoothingType.Name = "tmsSmoothingType"
        Me.tmsSmoothingType.Size = New System.Drawing.Size(164, 30)
        Me.tmsSmoothingType.Text = "Smoothing Type"
        '
        'glOctaveData
        '
        Me.glOctaveData.AllowDrag = False
        Me.glOctaveData.AllowDrop = True
        Me.glOctaveData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.glOctaveData.CheckBoxes = False
        Me.glOctaveData.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.glOctaveData.DataSource = Nothing
        Me.glOctaveData.DisplayMember = "Name"
        Me.glOctaveData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.glOctaveData.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.glOctaveData.Expandable = False
        Me.glOctaveData.FormattingEnabled = False
        Me.glOctaveData.HeaderHeight = 25
        Me.glOctaveData.Image = Nothing
        Me.glOctaveData.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.glOctaveData.IntegralHeight = False
        Me.glOctaveData.ItemAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.glOctaveData.ItemHeight = 48
        Me.glOctaveData.Location = New System.Drawing.Point(0, 0)
        Me.glOctaveData.Name = "glOctaveData"
        Me.glOctaveData.SelectedIndex = -1
        Me.glOctaveData.SelectedItem = Nothing
        Me.glOctaveData.Size = New System.Drawing.Size(350, 450)
        Me.glOctaveData.Sorted = False
        Me.glOctaveData.TabIndex = 4
        Me.glOctaveData.TopIndex = -1
        Me.glOctaveData.UseCustomBackColor = False
        Me.glOctaveData.UseCustomForeColor = False
        '
        'lblWaveROMName
        '
        Me.lblWaveROMName.AutoSize = True
        Me.lblWaveROMName.Location = New System.Drawing.Point(11, 16)
        Me.lblWaveROMName.Name = "lblWaveROMName"
        Me.lblWaveROMName.Size = New System.Drawing.Size(102, 14)
        Me.lblWaveROMName.TabIndex = 11
        Me.lblWaveROMName.Text = "WaveROM Name:"
        '
        'lblSmoothing
        '
        Me.lblSmoothing.AutoSize = True
        Me.lblSmoothing.Location = New System.Drawing.Point(381, 16)
        Me.lblSmoothing.Name = "lblSmoothing"
        Me.lblSmoothing.Size = New System.Drawing.Size(74, 14)
        Me.lblSmoothing.TabIndex = 12
        Me.lblSmoothing.Text = "Smoothing: "
        '
        'cbSmoothing
        '
        Me.cbSmoothing.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbSmoothing.DataSource = Nothing
        Me.cbSmoothing.DisplayMember = Nothing
        Me.cbSmoothing.Image = Nothing
        Me.cbSmoothing.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.cbSmoothing.ItemHeight = 0
        Me.cbSmoothing.Location = New System.Drawing.Point(461, 12)
        Me.cbSmoothing.MaxDropDownItems = 8
        Me.cbSmoothing.Name = "cbSmoothing"
        Me.cbSmoothing.SelectedIndex = -1
        Me.cbSmoothing.SelectedItem = Nothing
        Me.cbSmoothing.Size = New System.Drawing.Size(178, 23)
        Me.cbSmoothing.TabIndex = 13
        Me.cbSmoothing.UseCustomBackColor = False
        Me.cbSmoothing.UseCustomForeColor = False
        '
        'frmWaveROM
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(779, 542)
        Me.Controls.Add(Me.cbSmoothing)
        Me.Controls.Add(Me.lblSmoothing)
        Me.Controls.Add(Me.lblWaveROMName)
        Me.Controls.Add(Me.splMain)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtWaveROMName)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimumSize = New System.Drawing.Size(745, 515)
        Me.Name = "frmWaveROM"
        Me.Text = "Edit WaveROM"
        Me.splMain.Panel1.ResumeLayout(False)
        Me.splMain.Panel2.ResumeLayout(False)
        CType(Me.splMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splMain.ResumeLayout(False)
        Me.cmsBank.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtWaveROMName As NiceTextBox
    Friend WithEvents btnClose As NiceButton
    Friend WithEvents btnSave As NiceButton
    Friend WithEvents btnExport As NiceButton
    Friend WithEvents glBanks As JALVANO.GroupListBox
    Friend WithEvents splMain As System.Windows.Forms.SplitContainer
    Friend WithEvents glOctaveData As JALVANO.GroupListBox
    Friend WithEvents fbExportFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents lblWaveROMName As System.Windows.Forms.Label
    Friend WithEvents cmsBank As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tmsRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmSelectWaveform As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmsAddToLibrary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep_0 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tmsSmoothingType As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblSmoothing As Label
    Friend WithEvents cbSmoothing As NiceComboBox
End Class
