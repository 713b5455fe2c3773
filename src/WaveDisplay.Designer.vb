<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class WaveDisplay
    Inherits UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.picWave = New System.Windows.Forms.PictureBox()
        Me.HScroll = New JALVANO.NiceHScrollbar()
        CType(Me.picWave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picWave
        '
        Me.picWave.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.picWave.BackColor = System.Drawing.SystemColors.Control
        Me.picWave.Location = New System.Drawing.Point(0, 0)
        Me.picWave.Name = "picWave"
        Me.picWave.Size = New System.Drawing.Size(240, 328)
        Me.picWave.TabIndex = 0
        Me.picWave.TabStop = False
        '
        'HScroll
        '
        Me.HScroll.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.HScroll.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.HScroll.Image = Nothing
        Me.HScroll.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.HScroll.LargeChange = 25
        Me.HScroll.Location = New System.Drawing.Point(0, 304)
        Me.HScroll.Maximum = 100
        Me.HScroll.Minimum = 0
        Me.HScroll.Name = "HScroll"
        Me.HScroll.Size = New System.Drawing.Size(596, 19)
        Me.HScroll.SmallChange = 1
        Me.HScroll.TabIndex = 1
        Me.HScroll.Value = 0
        '
        'WaveDisplay
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.Controls.Add(Me.HScroll)
        Me.Controls.Add(Me.picWave)
        Me.DoubleBuffered = True
        Me.Name = "WaveDisplay"
        Me.Size = New System.Drawing.Size(596, 355)
        CType(Me.picWave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents picWave As PictureBox
    Friend WithEvents HScroll As NiceHScrollbar
End Class
