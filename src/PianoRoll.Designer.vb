<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PianoRoll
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
        Me.picKeys = New System.Windows.Forms.PictureBox()
        Me.HScrollBar = New JALVANO.NiceHScrollbar()
        CType(Me.picKeys, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picKeys
        '
        Me.picKeys.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.picKeys.Location = New System.Drawing.Point(0, 0)
        Me.picKeys.Name = "picKeys"
        Me.picKeys.Size = New System.Drawing.Size(97, 125)
        Me.picKeys.TabIndex = 1
        Me.picKeys.TabStop = False
        '
        'HScrollBar
        '
        Me.HScrollBar.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.HScrollBar.Image = Nothing
        Me.HScrollBar.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.HScrollBar.LargeChange = 25
        Me.HScrollBar.Location = New System.Drawing.Point(140, 101)
        Me.HScrollBar.Maximum = 100
        Me.HScrollBar.Minimum = 0
        Me.HScrollBar.Name = "HScrollBar"
        Me.HScrollBar.Size = New System.Drawing.Size(169, 19)
        Me.HScrollBar.SmallChange = 1
        Me.HScrollBar.TabIndex = 2
        Me.HScrollBar.Value = 0
        '
        'PianoRoll
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.HScrollBar)
        Me.Controls.Add(Me.picKeys)
        Me.DoubleBuffered = True
        Me.Name = "PianoRoll"
        Me.Size = New System.Drawing.Size(474, 150)
        CType(Me.picKeys, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picKeys As System.Windows.Forms.PictureBox
    Friend WithEvents HScrollBar As JALVANO.NiceHScrollbar
End Class
