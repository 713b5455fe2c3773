<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WaveFormEdit
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.tmrRedraw = New System.Windows.Forms.Timer(Me.components)
        Me.pnlEditTools = New JALVANO.NicePanel()
        Me.btnReduceQuality = New JALVANO.NiceButton()
        Me.btnZoomIn = New JALVANO.NiceButton()
        Me.lblZoomLevel = New JALVANO.NiceLabel()
        Me.btnZoomOut = New JALVANO.NiceButton()
        Me.btnNormalize = New JALVANO.NiceButton()
        Me.btnAdjustStart = New JALVANO.NiceButton()
        Me.btnRedo = New JALVANO.NiceButton()
        Me.btnUndo = New JALVANO.NiceButton()
        Me.rbErase = New JALVANO.NiceButton()
        Me.rbDraw = New JALVANO.NiceButton()
        Me.rbArrow = New JALVANO.NiceButton()
        Me.WaveDisplay = New JALVANO.WaveDisplay()
        Me.pnlEditTools.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrRedraw
        '
        Me.tmrRedraw.Interval = 20
        '
        'pnlEditTools
        '
        Me.pnlEditTools.BackgroundType = JALVANO.NiceControl.ControlType.Control
        Me.pnlEditTools.Controls.Add(Me.btnReduceQuality)
        Me.pnlEditTools.Controls.Add(Me.btnZoomIn)
        Me.pnlEditTools.Controls.Add(Me.lblZoomLevel)
        Me.pnlEditTools.Controls.Add(Me.btnZoomOut)
        Me.pnlEditTools.Controls.Add(Me.btnNormalize)
        Me.pnlEditTools.Controls.Add(Me.btnAdjustStart)
        Me.pnlEditTools.Controls.Add(Me.btnRedo)
        Me.pnlEditTools.Controls.Add(Me.btnUndo)
        Me.pnlEditTools.Controls.Add(Me.rbErase)
        Me.pnlEditTools.Controls.Add(Me.rbDraw)
        Me.pnlEditTools.Controls.Add(Me.rbArrow)
        Me.pnlEditTools.Location = New System.Drawing.Point(0, 0)
        Me.pnlEditTools.Name = "pnlEditTools"
        Me.pnlEditTools.Size = New System.Drawing.Size(474, 32)
        Me.pnlEditTools.TabIndex = 1
        '
        'btnReduceQuality
        '
        Me.btnReduceQuality.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnReduceQuality.Checked = False
        Me.btnReduceQuality.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnReduceQuality.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnReduceQuality.Image = My.Resources.Resources.Action_ReduceQuality
        Me.btnReduceQuality.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnReduceQuality.Location = New System.Drawing.Point(414, 0)
        Me.btnReduceQuality.Name = "btnReduceQuality"
        Me.btnReduceQuality.Size = New System.Drawing.Size(32, 32)
        Me.btnReduceQuality.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnReduceQuality.TabIndex = 12
        Me.btnReduceQuality.TabStop = False
        Me.btnReduceQuality.UseCustomBackColor = False
        Me.btnReduceQuality.UseCustomForeColor = False
        '
        'btnZoomIn
        '
        Me.btnZoomIn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnZoomIn.Checked = False
        Me.btnZoomIn.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnZoomIn.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnZoomIn.Enabled = False
        Me.btnZoomIn.Image = My.Resources.Resources.ZoomIn
        Me.btnZoomIn.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnZoomIn.Location = New System.Drawing.Point(92, 0)
        Me.btnZoomIn.Name = "btnZoomIn"
        Me.btnZoomIn.Size = New System.Drawing.Size(32, 32)
        Me.btnZoomIn.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnZoomIn.TabIndex = 11
        Me.btnZoomIn.TabStop = False
        Me.btnZoomIn.UseCustomBackColor = False
        Me.btnZoomIn.UseCustomForeColor = False
        '
        'lblZoomLevel
        '
        Me.lblZoomLevel.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblZoomLevel.Image = Nothing
        Me.lblZoomLevel.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.lblZoomLevel.Location = New System.Drawing.Point(38, 0)
        Me.lblZoomLevel.Name = "lblZoomLevel"
        Me.lblZoomLevel.Size = New System.Drawing.Size(48, 32)
        Me.lblZoomLevel.TabIndex = 10
        Me.lblZoomLevel.TabStop = False
        Me.lblZoomLevel.Text = "100%"
        Me.lblZoomLevel.UseCustomBackColor = False
        Me.lblZoomLevel.UseCustomForeColor = False
        '
        'btnZoomOut
        '
        Me.btnZoomOut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnZoomOut.Checked = False
        Me.btnZoomOut.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnZoomOut.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnZoomOut.Enabled = False
        Me.btnZoomOut.Image = My.Resources.Resources.ZoomOut
        Me.btnZoomOut.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnZoomOut.Location = New System.Drawing.Point(0, 0)
        Me.btnZoomOut.Name = "btnZoomOut"
        Me.btnZoomOut.Size = New System.Drawing.Size(32, 32)
        Me.btnZoomOut.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnZoomOut.TabIndex = 9
        Me.btnZoomOut.TabStop = False
        Me.btnZoomOut.UseCustomBackColor = False
        Me.btnZoomOut.UseCustomForeColor = False
        '
        'btnNormalize
        '
        Me.btnNormalize.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnNormalize.Checked = False
        Me.btnNormalize.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnNormalize.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnNormalize.Image = My.Resources.Resources.Action_Normalize
        Me.btnNormalize.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnNormalize.Location = New System.Drawing.Point(376, 0)
        Me.btnNormalize.Name = "btnNormalize"
        Me.btnNormalize.Size = New System.Drawing.Size(32, 32)
        Me.btnNormalize.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnNormalize.TabIndex = 8
        Me.btnNormalize.TabStop = False
        Me.btnNormalize.UseCustomBackColor = False
        Me.btnNormalize.UseCustomForeColor = False
        '
        'btnAdjustStart
        '
        Me.btnAdjustStart.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAdjustStart.Checked = False
        Me.btnAdjustStart.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnAdjustStart.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnAdjustStart.Image = My.Resources.Resources.Action_AdjustStart
        Me.btnAdjustStart.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnAdjustStart.Location = New System.Drawing.Point(338, 0)
        Me.btnAdjustStart.Name = "btnAdjustStart"
        Me.btnAdjustStart.Size = New System.Drawing.Size(32, 32)
        Me.btnAdjustStart.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnAdjustStart.TabIndex = 7
        Me.btnAdjustStart.TabStop = False
        Me.btnAdjustStart.UseCustomBackColor = False
        Me.btnAdjustStart.UseCustomForeColor = False
        '
        'btnRedo
        '
        Me.btnRedo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnRedo.Checked = False
        Me.btnRedo.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnRedo.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnRedo.Enabled = False
        Me.btnRedo.Image = My.Resources.Resources.Action_Redo
        Me.btnRedo.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnRedo.Location = New System.Drawing.Point(174, 0)
        Me.btnRedo.Name = "btnRedo"
        Me.btnRedo.Size = New System.Drawing.Size(32, 32)
        Me.btnRedo.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnRedo.TabIndex = 3
        Me.btnRedo.TabStop = False
        Me.btnRedo.UseCustomBackColor = False
        Me.btnRedo.UseCustomForeColor = False
        '
        'btnUndo
        '
        Me.btnUndo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUndo.Checked = False
        Me.btnUndo.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnUndo.DialogResult = System.Windows.Forms.DialogResult.None
        Me.btnUndo.Enabled = False
        Me.btnUndo.Image = My.Resources.Resources.Action_Undo
        Me.btnUndo.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnUndo.Location = New System.Drawing.Point(136, 0)
        Me.btnUndo.Name = "btnUndo"
        Me.btnUndo.Size = New System.Drawing.Size(32, 32)
        Me.btnUndo.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnUndo.TabIndex = 2
        Me.btnUndo.TabStop = False
        Me.btnUndo.UseCustomBackColor = False
        Me.btnUndo.UseCustomForeColor = False
        '
        'rbErase
        '
        Me.rbErase.Checked = False
        Me.rbErase.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbErase.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rbErase.Image = My.Resources.Resources.Action_Erase
        Me.rbErase.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.rbErase.Location = New System.Drawing.Point(294, 0)
        Me.rbErase.Name = "rbErase"
        Me.rbErase.Size = New System.Drawing.Size(32, 32)
        Me.rbErase.Style = JALVANO.NiceButton.NiceButtonStyle.RadioButton
        Me.rbErase.TabIndex = 6
        Me.rbErase.TabStop = False
        Me.rbErase.UseCustomBackColor = False
        Me.rbErase.UseCustomForeColor = False
        '
        'rbDraw
        '
        Me.rbDraw.Checked = False
        Me.rbDraw.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbDraw.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rbDraw.Image = My.Resources.Resources.Action_Draw
        Me.rbDraw.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.rbDraw.Location = New System.Drawing.Point(256, 0)
        Me.rbDraw.Name = "rbDraw"
        Me.rbDraw.Size = New System.Drawing.Size(32, 32)
        Me.rbDraw.Style = JALVANO.NiceButton.NiceButtonStyle.RadioButton
        Me.rbDraw.TabIndex = 5
        Me.rbDraw.TabStop = False
        Me.rbDraw.UseCustomBackColor = False
        Me.rbDraw.UseCustomForeColor = False
        '
        'rbArrow
        '
        Me.rbArrow.Checked = False
        Me.rbArrow.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.rbArrow.DialogResult = System.Windows.Forms.DialogResult.None
        Me.rbArrow.Image = My.Resources.Resources.Icon_Cursor
        Me.rbArrow.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.rbArrow.Location = New System.Drawing.Point(218, 0)
        Me.rbArrow.Name = "rbArrow"
        Me.rbArrow.Size = New System.Drawing.Size(32, 32)
        Me.rbArrow.Style = JALVANO.NiceButton.NiceButtonStyle.RadioButton
        Me.rbArrow.TabIndex = 4
        Me.rbArrow.TabStop = False
        Me.rbArrow.UseCustomBackColor = False
        Me.rbArrow.UseCustomForeColor = False
        '
        'WaveDisplay
        '
        Me.WaveDisplay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WaveDisplay.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.WaveDisplay.Location = New System.Drawing.Point(0, 32)
        Me.WaveDisplay.Name = "WaveDisplay"
        Me.WaveDisplay.SecondaryWave = Nothing
        Me.WaveDisplay.SelectionEnd = 0
        Me.WaveDisplay.SelectionWave = Nothing
        Me.WaveDisplay.SelStart = 0
        Me.WaveDisplay.Size = New System.Drawing.Size(474, 193)
        Me.WaveDisplay.TabIndex = 2
        Me.WaveDisplay.Wave = Nothing
        Me.WaveDisplay.ZoomFactor = 100
        '
        'WaveFormEdit
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.WaveDisplay)
        Me.Controls.Add(Me.pnlEditTools)
        Me.Name = "WaveFormEdit"
        Me.Size = New System.Drawing.Size(474, 292)
        Me.pnlEditTools.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tmrRedraw As System.Windows.Forms.Timer
    Friend WithEvents pnlEditTools As NicePanel
    Friend WithEvents rbArrow As NiceButton
    Friend WithEvents rbErase As NiceButton
    Friend WithEvents rbDraw As NiceButton
    Friend WithEvents btnUndo As NiceButton
    Friend WithEvents btnRedo As NiceButton
    Friend WithEvents btnAdjustStart As NiceButton
    Friend WithEvents btnNormalize As NiceButton
    Friend WithEvents btnZoomOut As NiceButton
    Friend WithEvents btnZoomIn As NiceButton
    Friend WithEvents lblZoomLevel As NiceLabel
    Friend WithEvents WaveDisplay As WaveDisplay
    Friend WithEvents btnReduceQuality As NiceButton
End Class
