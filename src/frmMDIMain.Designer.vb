<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMDIMain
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
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsiNewWaveROM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsiNewWaveformMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsiImportSamples = New System.Windows.Forms.ToolStripMenuItem()
        Me.tss2_main = New System.Windows.Forms.ToolStripSeparator()
        Me.tsiClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindows = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsiArrangeIcons = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsiCascade = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsiTileHorizontally = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsiTileVertically = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsiSepWindows = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.lblSelectedWave = New System.Windows.Forms.Label()
        Me.splMain = New System.Windows.Forms.Splitter()
        Me.pnlLibrary = New System.Windows.Forms.Panel()
        Me.cmsLibrary = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsiRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsiEditItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsiRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.tss1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsiAddROM = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsiNewWaveform = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsiImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.tss2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsiAddTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrLoad = New System.Windows.Forms.Timer(Me.components)
        Me.glLibrary = New JALVANO.GroupListBox()
        Me.WaveDisplay = New JALVANO.WaveDisplay()
        Me.pnoRoll = New JALVANO.PianoRoll()
        Me.mnuMain.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlLibrary.SuspendLayout()
        Me.cmsLibrary.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuWindows, Me.mnuAbout})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.MdiWindowListItem = Me.mnuWindows
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.mnuMain.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.mnuMain.Size = New System.Drawing.Size(1161, 24)
        Me.mnuMain.TabIndex = 1
        Me.mnuMain.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsiNewWaveROM, Me.tsiNewWaveformMain, Me.tsiImportSamples, Me.tss2_main, Me.tsiClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(36, 20)
        Me.mnuFile.Text = "File"
        '
        'tsiNewWaveROM
        '
        Me.tsiNewWaveROM.Image = My.Resources.Resources.Action_CreateROM
        Me.tsiNewWaveROM.Name = "tsiNewWaveROM"
        Me.tsiNewWaveROM.Size = New System.Drawing.Size(167, 30)
        Me.tsiNewWaveROM.Text = "New WaveROM"
        '
        'tsiNewWaveformMain
        '
        Me.tsiNewWaveformMain.Image = My.Resources.Resources.Action_CreateWave
        Me.tsiNewWaveformMain.Name = "tsiNewWaveformMain"
        Me.tsiNewWaveformMain.Size = New System.Drawing.Size(167, 30)
        Me.tsiNewWaveformMain.Text = "New Waveform"
        '
        'tsiImportSamples
        '
        Me.tsiImportSamples.Image = My.Resources.Resources.Action_ImportSound
        Me.tsiImportSamples.Name = "tsiImportSamples"
        Me.tsiImportSamples.Size = New System.Drawing.Size(167, 30)
        Me.tsiImportSamples.Text = "Import Samples"
        '
        'tss2_main
        '
        Me.tss2_main.Name = "tss2_main"
        Me.tss2_main.Size = New System.Drawing.Size(164, 6)
        '
        'tsiClose
        '
        Me.tsiClose.Image = My.Resources.Resources.Action_Close
        Me.tsiClose.Name = "tsiClose"
        Me.tsiClose.Size = New System.Drawing.Size(167, 30)
        Me.tsiClose.Text = "Close"
        '
        'mnuWindows
        '
        Me.mnuWindows.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsiArrangeIcons, Me.tsiCascade, Me.tsiTileHorizontally, Me.tsiTileVertically, Me.tsiSepWindows})
        Me.mnuWindows.Name = "mnuWindows"
        Me.mnuWindows.Size = New System.Drawing.Size(69, 20)
        Me.mnuWindows.Text = "Windows"
        '
        'tsiArrangeIcons
        '
        Me.tsiArrangeIcons.Image = My.Resources.Resources.Windows_ArrangeIcons
        Me.tsiArrangeIcons.Name = "tsiArrangeIcons"
        Me.tsiArrangeIcons.Size = New System.Drawing.Size(166, 30)
        Me.tsiArrangeIcons.Text = "Arrange Icons"
        '
        'tsiCascade
        '
        Me.tsiCascade.Image = My.Resources.Resources.Windows_Cascade
        Me.tsiCascade.Name = "tsiCascade"
        Me.tsiCascade.Size = New System.Drawing.Size(166, 30)
        Me.tsiCascade.Text = "Cascade"
        '
        'tsiTileHorizontally
        '
        Me.tsiTileHorizontally.Image = My.Resources.Resources.Windows_TileHorizontally
        Me.tsiTileHorizontally.Name = "tsiTileHorizontally"
        Me.tsiTileHorizontally.Size = New System.Drawing.Size(166, 30)
        Me.tsiTileHorizontally.Text = "Tile Horizontally"
        '
        'tsiTileVertically
        '
        Me.tsiTileVertically.Image = My.Resources.Resources.Windows_TileVertically
        Me.tsiTileVertically.Name = "tsiTileVertically"
        Me.tsiTileVertically.Size = New System.Drawing.Size(166, 30)
        Me.tsiTileVertically.Text = "Tile Vertically"
        '
        'tsiSepWindows
        '
        Me.tsiSepWindows.Name = "tsiSepWindows"
        Me.tsiSepWindows.Size = New System.Drawing.Size(163, 6)
        '
        'mnuAbout
        '
        Me.mnuAbout.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.mnuAbout.Name = "mnuAbout"
        Me.mnuAbout.Size = New System.Drawing.Size(53, 20)
        Me.mnuAbout.Text = "About"
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.WaveDisplay)
        Me.pnlBottom.Controls.Add(Me.lblSelectedWave)
        Me.pnlBottom.Controls.Add(Me.pnoRoll)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 702)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(1161, 109)
        Me.pnlBottom.TabIndex = 3
        '
        'lblSelectedWave
        '
        Me.lblSelectedWave.AutoSize = True
        Me.lblSelectedWave.Location = New System.Drawing.Point(1, 5)
        Me.lblSelectedWave.Name = "lblSelectedWave"
        Me.lblSelectedWave.Size = New System.Drawing.Size(119, 14)
        Me.lblSelectedWave.TabIndex = 53
        Me.lblSelectedWave.Text = "Selected Waveform:"
        '
        'splMain
        '
        Me.splMain.Location = New System.Drawing.Point(187, 24)
        Me.splMain.Name = "splMain"
        Me.splMain.Size = New System.Drawing.Size(6, 678)
        Me.splMain.TabIndex = 7
        Me.splMain.TabStop = False
        '
        'pnlLibrary
        '
        Me.pnlLibrary.Controls.Add(Me.glLibrary)
        Me.pnlLibrary.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLibrary.Location = New System.Drawing.Point(0, 24)
        Me.pnlLibrary.Name = "pnlLibrary"
        Me.pnlLibrary.Size = New System.Drawing.Size(187, 678)
        Me.pnlLibrary.TabIndex = 5
        '
        'cmsLibrary
        '
        Me.cmsLibrary.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmsLibrary.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.cmsLibrary.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsiRename, Me.tsiEditItem, Me.tsiRemove, Me.tss1, Me.tsiAddROM, Me.tsiNewWaveform, Me.tsiImport, Me.tss2, Me.tsiAddTo})
        Me.cmsLibrary.Name = "cmsLibrary"
        Me.cmsLibrary.Size = New System.Drawing.Size(168, 226)
        '
        'tsiRename
        '
        Me.tsiRename.Image = My.Resources.Resources.Action_Rename
        Me.tsiRename.Name = "tsiRename"
        Me.tsiRename.Size = New System.Drawing.Size(167, 30)
        Me.tsiRename.Text = "Rename Item"
        '
        'tsiEditItem
        '
        Me.tsiEditItem.Image = My.Resources.Resources.Action_Edit
        Me.tsiEditItem.Name = "tsiEditItem"
        Me.tsiEditItem.Size = New System.Drawing.Size(167, 30)
        Me.tsiEditItem.Text = "Edit Item"
        '
        'tsiRemove
        '
        Me.tsiRemove.Image = My.Resources.Resources.Action_Delete
        Me.tsiRemove.Name = "tsiRemove"
        Me.tsiRemove.Size = New System.Drawing.Size(167, 30)
        Me.tsiRemove.Text = "Remove Item"
        '
        'tss1
        '
        Me.tss1.Name = "tss1"
        Me.tss1.Size = New System.Drawing.Size(164, 6)
        '
        'tsiAddROM
        '
        Me.tsiAddROM.Image = My.Resources.Resources.Action_CreateROM
        Me.tsiAddROM.Name = "tsiAddROM"
        Me.tsiAddROM.Size = New System.Drawing.Size(167, 30)
        Me.tsiAddROM.Text = "New WaveROM"
        '
        'tsiNewWaveform
        '
        Me.tsiNewWaveform.Image = My.Resources.Resources.Action_CreateWave
        Me.tsiNewWaveform.Name = "tsiNewWaveform"
        Me.tsiNewWaveform.Size = New System.Drawing.Size(167, 30)
        Me.tsiNewWaveform.Text = "New Waveform"
        '
        'tsiImport
        '
        Me.tsiImport.Image = My.Resources.Resources.Action_ImportSound
        Me.tsiImport.Name = "tsiImport"
        Me.tsiImport.Size = New System.Drawing.Size(167, 30)
        Me.tsiImport.Text = "Import Samples"
        '
        'tss2
        '
        Me.tss2.Name = "tss2"
        Me.tss2.Size = New System.Drawing.Size(164, 6)
        '
        'tsiAddTo
        '
        Me.tsiAddTo.Image = My.Resources.Resources.Wave_AddTo
        Me.tsiAddTo.Name = "tsiAddTo"
        Me.tsiAddTo.Size = New System.Drawing.Size(167, 30)
        Me.tsiAddTo.Text = "Add To"
        '
        'tmrLoad
        '
        Me.tmrLoad.Enabled = True
        '
        'glLibrary
        '
        Me.glLibrary.AllowDrag = True
        Me.glLibrary.AllowDrop = True
        Me.glLibrary.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.glLibrary.CheckBoxes = False
        Me.glLibrary.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.glLibrary.ContextMenuStrip = Me.cmsLibrary
        Me.glLibrary.DataSource = Nothing
        Me.glLibrary.DisplayMember = "Name"
        Me.glLibrary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.glLibrary.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.glLibrary.Expandable = True
        Me.glLibrary.FormattingEnabled = False
        Me.glLibrary.HeaderHeight = 25
        Me.glLibrary.Image = Nothing
        Me.glLibrary.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.glLibrary.IntegralHeight = False
        Me.glLibrary.ItemAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.glLibrary.ItemHeight = 48
        Me.glLibrary.Location = New System.Drawing.Point(0, 0)
        Me.glLibrary.Name = "glLibrary"
        Me.glLibrary.SelectedIndex = -1
        Me.glLibrary.SelectedItem = Nothing
        Me.glLibrary.Size = New System.Drawing.Size(187, 678)
        Me.glLibrary.Sorted = False
        Me.glLibrary.TabIndex = 0
        Me.glLibrary.TopIndex = -1
        '
        'WaveDisplay
        '
        Me.WaveDisplay.AutoScroll = True
        Me.WaveDisplay.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.WaveDisplay.Location = New System.Drawing.Point(0, 22)
        Me.WaveDisplay.Name = "WaveDisplay"
        Me.WaveDisplay.SecondaryWave = Nothing
        Me.WaveDisplay.SelectionEnd = 0
        Me.WaveDisplay.SelectionWave = Nothing
        Me.WaveDisplay.SelStart = 0
        Me.WaveDisplay.Size = New System.Drawing.Size(138, 87)
        Me.WaveDisplay.TabIndex = 54
        Me.WaveDisplay.Wave = Nothing
        Me.WaveDisplay.ZoomFactor = 100
        '
        'pnoRoll
        '
        Me.pnoRoll.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnoRoll.BackColor = System.Drawing.SystemColors.Control
        Me.pnoRoll.Enabled = False
        Me.pnoRoll.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnoRoll.Hold = False
        Me.pnoRoll.Location = New System.Drawing.Point(143, 3)
        Me.pnoRoll.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.pnoRoll.Name = "pnoRoll"
        Me.pnoRoll.Size = New System.Drawing.Size(1015, 106)
        Me.pnoRoll.SuggestedOctave = -1
        Me.pnoRoll.TabIndex = 52
        '
        'frmMDIMain
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1161, 811)
        Me.Controls.Add(Me.splMain)
        Me.Controls.Add(Me.pnlLibrary)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.mnuMain)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmMDIMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MIRAVEX Waveform Manager"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlBottom.PerformLayout()
        Me.pnlLibrary.ResumeLayout(False)
        Me.cmsLibrary.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiImportSamples As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents tss2_main As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents splMain As System.Windows.Forms.Splitter
    Friend WithEvents tsiClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiNewWaveROM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlLibrary As System.Windows.Forms.Panel
    Friend WithEvents glLibrary As GroupListBox
    Friend WithEvents tmrLoad As System.Windows.Forms.Timer
    Friend WithEvents cmsLibrary As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsiAddROM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiNewWaveform As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tss1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsiRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiEditItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tss2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsiAddTo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnoRoll As PianoRoll
    Friend WithEvents lblSelectedWave As System.Windows.Forms.Label
    Friend WithEvents tsiNewWaveformMain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WaveDisplay As WaveDisplay
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiArrangeIcons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiCascade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiTileHorizontally As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiTileVertically As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsiSepWindows As System.Windows.Forms.ToolStripSeparator
End Class
