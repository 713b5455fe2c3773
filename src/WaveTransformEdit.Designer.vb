<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WaveTransformEdit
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
		Me.lblSource = New System.Windows.Forms.Label()
		Me.lblRepetitions = New System.Windows.Forms.Label()
		Me.lblLength = New System.Windows.Forms.Label()
		Me.lblAmplification = New System.Windows.Forms.Label()
		Me.lblCenter = New System.Windows.Forms.Label()
		Me.lblPhase = New System.Windows.Forms.Label()
		Me.lblDCOffset = New System.Windows.Forms.Label()
		Me.nsDCOffset = New JALVANO.NumericSlider()
		Me.nsPhase = New JALVANO.NumericSlider()
		Me.nsCenter = New JALVANO.NumericSlider()
		Me.nsAmplification = New JALVANO.NumericSlider()
		Me.nsRepetitions = New JALVANO.NumericSlider()
		Me.wlSource = New JALVANO.GroupComboBox()
		Me.nsLength = New JALVANO.NumericSlider()
		Me.nbSymmetric = New JALVANO.NiceButton()
		Me.nbRepeat = New JALVANO.NiceButton()
		Me.SuspendLayout()
		'
		'lblSource
		'
		Me.lblSource.AutoSize = True
		Me.lblSource.Location = New System.Drawing.Point(19, 20)
		Me.lblSource.Name = "lblSource"
		Me.lblSource.Size = New System.Drawing.Size(44, 13)
		Me.lblSource.TabIndex = 0
		Me.lblSource.Text = "Source:"
		'
		'lblRepetitions
		'
		Me.lblRepetitions.AutoSize = True
		Me.lblRepetitions.Location = New System.Drawing.Point(22, 63)
		Me.lblRepetitions.Name = "lblRepetitions"
		Me.lblRepetitions.Size = New System.Drawing.Size(63, 13)
		Me.lblRepetitions.TabIndex = 2
		Me.lblRepetitions.Text = "Repetitions:"
		'
		'lblLength
		'
		Me.lblLength.AutoSize = True
		Me.lblLength.Location = New System.Drawing.Point(38, 89)
		Me.lblLength.Name = "lblLength"
		Me.lblLength.Size = New System.Drawing.Size(43, 13)
		Me.lblLength.TabIndex = 6
		Me.lblLength.Text = "Length:"
		'
		'lblAmplification
		'
		Me.lblAmplification.AutoSize = True
		Me.lblAmplification.Location = New System.Drawing.Point(26, 115)
		Me.lblAmplification.Name = "lblAmplification"
		Me.lblAmplification.Size = New System.Drawing.Size(69, 13)
		Me.lblAmplification.TabIndex = 10
		Me.lblAmplification.Text = "Amplification:"
		'
		'lblCenter
		'
		Me.lblCenter.AutoSize = True
		Me.lblCenter.Location = New System.Drawing.Point(272, 115)
		Me.lblCenter.Name = "lblCenter"
		Me.lblCenter.Size = New System.Drawing.Size(41, 13)
		Me.lblCenter.TabIndex = 12
		Me.lblCenter.Text = "Center:"
		'
		'lblPhase
		'
		Me.lblPhase.AutoSize = True
		Me.lblPhase.Location = New System.Drawing.Point(37, 141)
		Me.lblPhase.Name = "lblPhase"
		Me.lblPhase.Size = New System.Drawing.Size(40, 13)
		Me.lblPhase.TabIndex = 14
		Me.lblPhase.Text = "Phase:"
		'
		'lblDCOffset
		'
		Me.lblDCOffset.AutoSize = True
		Me.lblDCOffset.Location = New System.Drawing.Point(272, 141)
		Me.lblDCOffset.Name = "lblDCOffset"
		Me.lblDCOffset.Size = New System.Drawing.Size(56, 13)
		Me.lblDCOffset.TabIndex = 16
		Me.lblDCOffset.Text = "DC Offset:"
		'
		'nsDCOffset
		'
		Me.nsDCOffset.BackColor = System.Drawing.SystemColors.Control
		Me.nsDCOffset.Decimals = 4
		Me.nsDCOffset.LargeChange = 0.0R
		Me.nsDCOffset.Location = New System.Drawing.Point(328, 138)
		Me.nsDCOffset.MaxValue = 1.0R
		Me.nsDCOffset.MinValue = -1.0R
		Me.nsDCOffset.Name = "nsDCOffset"
		Me.nsDCOffset.Size = New System.Drawing.Size(127, 20)
		Me.nsDCOffset.SmallChange = 0.0R
		Me.nsDCOffset.TabIndex = 17
		Me.nsDCOffset.Value = 0.0R
		'
		'nsPhase
		'
		Me.nsPhase.BackColor = System.Drawing.SystemColors.Control
		Me.nsPhase.Decimals = 2
		Me.nsPhase.LargeChange = 0.0R
		Me.nsPhase.Location = New System.Drawing.Point(108, 138)
		Me.nsPhase.MaxValue = 180.0R
		Me.nsPhase.MinValue = -180.0R
		Me.nsPhase.Name = "nsPhase"
		Me.nsPhase.Size = New System.Drawing.Size(127, 20)
		Me.nsPhase.SmallChange = 0.0R
		Me.nsPhase.TabIndex = 15
		Me.nsPhase.Value = 0.0R
		'
		'nsCenter
		'
		Me.nsCenter.BackColor = System.Drawing.SystemColors.Control
		Me.nsCenter.Decimals = 4
		Me.nsCenter.LargeChange = 0.0R
		Me.nsCenter.Location = New System.Drawing.Point(328, 112)
		Me.nsCenter.MaxValue = 1.0R
		Me.nsCenter.MinValue = 0.0R
		Me.nsCenter.Name = "nsCenter"
		Me.nsCenter.Size = New System.Drawing.Size(127, 20)
		Me.nsCenter.SmallChange = 0.0R
		Me.nsCenter.TabIndex = 13
		Me.nsCenter.Value = 0.5R
		'
		'nsAmplification
		'
		Me.nsAmplification.BackColor = System.Drawing.SystemColors.Control
		Me.nsAmplification.Decimals = 4
		Me.nsAmplification.LargeChange = 0.0R
		Me.nsAmplification.Location = New System.Drawing.Point(108, 112)
		Me.nsAmplification.MaxValue = 1.0R
		Me.nsAmplification.MinValue = -1.0R
		Me.nsAmplification.Name = "nsAmplification"
		Me.nsAmplification.Size = New System.Drawing.Size(127, 20)
		Me.nsAmplification.SmallChange = 0.0R
		Me.nsAmplification.TabIndex = 11
		Me.nsAmplification.Value = 1.0R
		'
		'nsRepetitions
		'
		Me.nsRepetitions.BackColor = System.Drawing.SystemColors.Control
		Me.nsRepetitions.Decimals = 0
		Me.nsRepetitions.LargeChange = 0.0R
		Me.nsRepetitions.Location = New System.Drawing.Point(108, 60)
		Me.nsRepetitions.MaxValue = 128.0R
		Me.nsRepetitions.MinValue = 1.0R
		Me.nsRepetitions.Name = "nsRepetitions"
		Me.nsRepetitions.Size = New System.Drawing.Size(136, 20)
		Me.nsRepetitions.SmallChange = 0.0R
		Me.nsRepetitions.TabIndex = 3
		Me.nsRepetitions.Value = 1.0R
		'
		'wlSource
		'
		Me.wlSource.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.wlSource.DataSource = Nothing
		Me.wlSource.DisplayMember = "Name"
		Me.wlSource.Image = Nothing
		Me.wlSource.ImageScaleSize = New System.Drawing.Size(24, 24)
		Me.wlSource.ItemHeight = 48
		Me.wlSource.Location = New System.Drawing.Point(89, 0)
		Me.wlSource.MaxDropDownItems = 8
		Me.wlSource.Name = "wlSource"
		Me.wlSource.SelectedIndex = -1
		Me.wlSource.SelectedItem = Nothing
		Me.wlSource.Size = New System.Drawing.Size(161, 54)
		Me.wlSource.Sorted = True
		Me.wlSource.TabIndex = 1
		'
		'nsLength
		'
		Me.nsLength.BackColor = System.Drawing.SystemColors.Control
		Me.nsLength.Decimals = 4
		Me.nsLength.LargeChange = 0.0R
		Me.nsLength.Location = New System.Drawing.Point(108, 86)
		Me.nsLength.MaxValue = 1.0R
		Me.nsLength.MinValue = 0.0R
		Me.nsLength.Name = "nsLength"
		Me.nsLength.Size = New System.Drawing.Size(127, 20)
		Me.nsLength.SmallChange = 0.0R
		Me.nsLength.TabIndex = 7
		Me.nsLength.Value = 1.0R
		'
		'nbSymmetric
		'
		Me.nbSymmetric.Checked = False
		Me.nbSymmetric.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
		Me.nbSymmetric.DialogResult = System.Windows.Forms.DialogResult.None
		Me.nbSymmetric.Image = Nothing
		Me.nbSymmetric.ImageScaleSize = New System.Drawing.Size(24, 24)
		Me.nbSymmetric.Location = New System.Drawing.Point(275, 86)
		Me.nbSymmetric.Name = "nbSymmetric"
		Me.nbSymmetric.Size = New System.Drawing.Size(77, 20)
		Me.nbSymmetric.Style = JALVANO.NiceButton.NiceButtonStyle.CheckButton
		Me.nbSymmetric.TabIndex = 18
		Me.nbSymmetric.Text = "Symmetric"
		'
		'nbRepeat
		'
		Me.nbRepeat.Checked = False
		Me.nbRepeat.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
		Me.nbRepeat.DialogResult = System.Windows.Forms.DialogResult.None
		Me.nbRepeat.Image = Nothing
		Me.nbRepeat.ImageScaleSize = New System.Drawing.Size(24, 24)
		Me.nbRepeat.Location = New System.Drawing.Point(368, 86)
		Me.nbRepeat.Name = "nbRepeat"
		Me.nbRepeat.Size = New System.Drawing.Size(69, 20)
		Me.nbRepeat.Style = JALVANO.NiceButton.NiceButtonStyle.CheckButton
		Me.nbRepeat.TabIndex = 19
		Me.nbRepeat.Text = "Repeat"
		'
		'WaveTransformEdit
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.Controls.Add(Me.nbRepeat)
		Me.Controls.Add(Me.nbSymmetric)
		Me.Controls.Add(Me.nsDCOffset)
		Me.Controls.Add(Me.lblDCOffset)
		Me.Controls.Add(Me.nsPhase)
		Me.Controls.Add(Me.lblPhase)
		Me.Controls.Add(Me.nsCenter)
		Me.Controls.Add(Me.lblCenter)
		Me.Controls.Add(Me.nsAmplification)
		Me.Controls.Add(Me.lblAmplification)
		Me.Controls.Add(Me.lblLength)
		Me.Controls.Add(Me.nsRepetitions)
		Me.Controls.Add(Me.lblRepetitions)
		Me.Controls.Add(Me.wlSource)
		Me.Controls.Add(Me.lblSource)
		Me.Controls.Add(Me.nsLength)
		Me.Name = "WaveTransformEdit"
		Me.Size = New System.Drawing.Size(489, 275)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents lblSource As System.Windows.Forms.Label
	Friend WithEvents wlSource As GroupComboBox
	Friend WithEvents lblRepetitions As System.Windows.Forms.Label
	Friend WithEvents nsRepetitions As NumericSlider
	Friend WithEvents lblLength As System.Windows.Forms.Label
	Friend WithEvents nsLength As NumericSlider
	Friend WithEvents lblAmplification As System.Windows.Forms.Label
	Friend WithEvents nsAmplification As NumericSlider
	Friend WithEvents lblCenter As System.Windows.Forms.Label
	Friend WithEvents nsCenter As NumericSlider
	Friend WithEvents lblPhase As System.Windows.Forms.Label
	Friend WithEvents nsPhase As NumericSlider
	Friend WithEvents lblDCOffset As System.Windows.Forms.Label
	Friend WithEvents nsDCOffset As NumericSlider
	Friend WithEvents nbSymmetric As NiceButton
	Friend WithEvents nbRepeat As NiceButton

End Class
