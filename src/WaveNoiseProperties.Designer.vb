<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WaveNoiseProperties
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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
        Me.lblFlavour = New System.Windows.Forms.Label()
        Me.lblSeed = New System.Windows.Forms.Label()
        Me.txtSeed = New JALVANO.NiceTextBox()
        Me.cbFlavour = New JALVANO.NiceComboBox()
        Me.SuspendLayout()
        '
        'lblFlavour
        '
        Me.lblFlavour.AutoSize = True
        Me.lblFlavour.Location = New System.Drawing.Point(0, 3)
        Me.lblFlavour.Name = "lblFlavour"
        Me.lblFlavour.Size = New System.Drawing.Size(45, 13)
        Me.lblFlavour.TabIndex = 0
        Me.lblFlavour.Text = "Flavour:"
        '
        'lblSeed
        '
        Me.lblSeed.AutoSize = True
        Me.lblSeed.Location = New System.Drawing.Point(183, 3)
        Me.lblSeed.Name = "lblSeed"
        Me.lblSeed.Size = New System.Drawing.Size(35, 13)
        Me.lblSeed.TabIndex = 2
        Me.lblSeed.Text = "Seed:"
        '
        'txtSeed
        '
        Me.txtSeed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSeed.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSeed.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSeed.Image = Nothing
        Me.txtSeed.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.txtSeed.Location = New System.Drawing.Point(224, 0)
        Me.txtSeed.Name = "txtSeed"
        Me.txtSeed.SelectedText = ""
        Me.txtSeed.SelectionLength = 0
        Me.txtSeed.SelectionStart = 0
        Me.txtSeed.Size = New System.Drawing.Size(180, 20)
        Me.txtSeed.TabIndex = 3
        Me.txtSeed.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbFlavour
        '
        Me.cbFlavour.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbFlavour.DataSource = Nothing
        Me.cbFlavour.DisplayMember = Nothing
        Me.cbFlavour.Image = Nothing
        Me.cbFlavour.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.cbFlavour.ItemHeight = 0
        Me.cbFlavour.Location = New System.Drawing.Point(51, 0)
        Me.cbFlavour.MaxDropDownItems = 8
        Me.cbFlavour.Name = "cbFlavour"
        Me.cbFlavour.SelectedIndex = -1
        Me.cbFlavour.SelectedItem = Nothing
        Me.cbFlavour.Size = New System.Drawing.Size(126, 20)
        Me.cbFlavour.TabIndex = 4
        '
        'WaveNoiseProperties
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.cbFlavour)
        Me.Controls.Add(Me.txtSeed)
        Me.Controls.Add(Me.lblSeed)
        Me.Controls.Add(Me.lblFlavour)
        Me.Name = "WaveNoiseProperties"
        Me.Size = New System.Drawing.Size(404, 41)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFlavour As System.Windows.Forms.Label
    Friend WithEvents lblSeed As System.Windows.Forms.Label
    Friend WithEvents txtSeed As JALVANO.NiceTextBox
    Friend WithEvents cbFlavour As JALVANO.NiceComboBox

End Class
