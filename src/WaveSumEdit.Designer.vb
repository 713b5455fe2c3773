<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WaveSumEdit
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
		Me.components = New System.ComponentModel.Container
		Me.WaveTransformEdit = New JALVANO.WaveTransformEdit
		Me.glParts = New JALVANO.GroupListBox
		Me.cmsParts = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.mnuAdd = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuRemove = New System.Windows.Forms.ToolStripMenuItem
		Me.nbParts = New JALVANO.NiceButton
		Me.nbProperties = New JALVANO.NiceButton
		Me.cmsParts.SuspendLayout()
		Me.SuspendLayout()
		'
		'WaveTransformEdit
		'
		Me.WaveTransformEdit.Location = New System.Drawing.Point(0, 36)
		Me.WaveTransformEdit.LockedItem = Nothing
		Me.WaveTransformEdit.Name = "WaveTransformEdit"
		Me.WaveTransformEdit.SecondaryWave = Nothing
		Me.WaveTransformEdit.Size = New System.Drawing.Size(598, 168)
		Me.WaveTransformEdit.TabIndex = 3
		Me.WaveTransformEdit.Wave = Nothing
		'
		'glParts
		'
		Me.glParts.AllowDrag = True
		Me.glParts.AllowDrop = True
		Me.glParts.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.glParts.CheckBoxes = True
		Me.glParts.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
		Me.glParts.ContextMenuStrip = Me.cmsParts
		Me.glParts.DataSource = Nothing
		Me.glParts.DisplayMember = "Name"
		Me.glParts.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
		Me.glParts.Expandable = False
		Me.glParts.FormattingEnabled = False
		Me.glParts.HeaderHeight = 25
		Me.glParts.Image = Nothing
		Me.glParts.ImageScaleSize = New System.Drawing.Size(24, 24)
		Me.glParts.IntegralHeight = False
		Me.glParts.ItemAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.glParts.ItemHeight = 48
		Me.glParts.Location = New System.Drawing.Point(0, 36)
		Me.glParts.Name = "glParts"
		Me.glParts.SelectedIndex = -1
		Me.glParts.SelectedItem = Nothing
		Me.glParts.Size = New System.Drawing.Size(705, 234)
		Me.glParts.Sorted = False
		Me.glParts.TabIndex = 2
		Me.glParts.TopIndex = -1
		'
		'cmsParts
		'
		Me.cmsParts.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmsParts.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAdd, Me.mnuEdit, Me.mnuRemove})
		Me.cmsParts.Name = "cmsParts"
		Me.cmsParts.Size = New System.Drawing.Size(152, 70)
		'
		'mnuAdd
		'
		Me.mnuAdd.Image = My.Resources.Resources.Action_Add
		Me.mnuAdd.Name = "mnuAdd"
		Me.mnuAdd.Size = New System.Drawing.Size(151, 22)
		Me.mnuAdd.Text = "Add New Part"
		'
		'mnuEdit
		'
		Me.mnuEdit.Image = My.Resources.Resources.Action_Edit
		Me.mnuEdit.Name = "mnuEdit"
		Me.mnuEdit.Size = New System.Drawing.Size(151, 22)
		Me.mnuEdit.Text = "Edit Part"
		'
		'mnuRemove
		'
		Me.mnuRemove.Image = My.Resources.Resources.Action_Delete
		Me.mnuRemove.Name = "mnuRemove"
		Me.mnuRemove.Size = New System.Drawing.Size(151, 22)
		Me.mnuRemove.Text = "Remove Part"
		'
		'nbParts
		'
		Me.nbParts.Checked = False
		Me.nbParts.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
		Me.nbParts.DialogResult = System.Windows.Forms.DialogResult.None
		Me.nbParts.Image = Nothing
		Me.nbParts.ImageScaleSize = New System.Drawing.Size(24, 24)
		Me.nbParts.Location = New System.Drawing.Point(0, 0)
		Me.nbParts.Name = "nbParts"
		Me.nbParts.Size = New System.Drawing.Size(100, 30)
		Me.nbParts.Style = JALVANO.NiceButton.NiceButtonStyle.RadioButton
		Me.nbParts.TabIndex = 4
		Me.nbParts.Text = "Parts"
		'
		'nbProperties
		'
		Me.nbProperties.Checked = False
		Me.nbProperties.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
		Me.nbProperties.DialogResult = System.Windows.Forms.DialogResult.None
		Me.nbProperties.Image = Nothing
		Me.nbProperties.ImageScaleSize = New System.Drawing.Size(24, 24)
		Me.nbProperties.Location = New System.Drawing.Point(106, 0)
		Me.nbProperties.Name = "nbProperties"
		Me.nbProperties.Size = New System.Drawing.Size(100, 30)
		Me.nbProperties.Style = JALVANO.NiceButton.NiceButtonStyle.RadioButton
		Me.nbProperties.TabIndex = 5
		Me.nbProperties.Text = "Part Transform"
		'
		'WaveSumEdit
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.Controls.Add(Me.nbProperties)
		Me.Controls.Add(Me.nbParts)
		Me.Controls.Add(Me.WaveTransformEdit)
		Me.Controls.Add(Me.glParts)
		Me.Name = "WaveSumEdit"
		Me.Size = New System.Drawing.Size(705, 320)
		Me.cmsParts.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents glParts As JALVANO.GroupListBox
	Friend WithEvents WaveTransformEdit As JALVANO.WaveTransformEdit
	Friend WithEvents cmsParts As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents mnuAdd As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuRemove As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents nbParts As JALVANO.NiceButton
	Friend WithEvents nbProperties As JALVANO.NiceButton

End Class
