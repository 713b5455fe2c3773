<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NumericSlider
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
        Me.txtNumber = New System.Windows.Forms.TextBox()
        Me.tmrStep = New System.Windows.Forms.Timer(Me.components)
        Me.nbMore = New JALVANO.NiceButton()
        Me.nbLess = New JALVANO.NiceButton()
        Me.SuspendLayout()
        '
        'txtNumber
        '
        Me.txtNumber.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtNumber.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtNumber.Location = New System.Drawing.Point(30, 7)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Size = New System.Drawing.Size(66, 13)
        Me.txtNumber.TabIndex = 2
        Me.txtNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tmrStep
        '
        Me.tmrStep.Interval = 250
        '
        'nbMore
        '
        Me.nbMore.Checked = False
        Me.nbMore.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.nbMore.Image = Nothing
        Me.nbMore.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.nbMore.Location = New System.Drawing.Point(247, 4)
        Me.nbMore.Name = "nbMore"
        Me.nbMore.Size = New System.Drawing.Size(34, 27)
        Me.nbMore.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.nbMore.TabIndex = 3
        Me.nbMore.Text = "+"
        '
        'nbLess
        '
        Me.nbLess.Checked = False
        Me.nbLess.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.nbLess.Image = Nothing
        Me.nbLess.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.nbLess.Location = New System.Drawing.Point(0, 0)
        Me.nbLess.Name = "nbLess"
        Me.nbLess.Size = New System.Drawing.Size(27, 27)
        Me.nbLess.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.nbLess.TabIndex = 4
        Me.nbLess.Text = "-"
        '
        'NumericSlider
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.nbLess)
        Me.Controls.Add(Me.nbMore)
        Me.Controls.Add(Me.txtNumber)
        Me.DoubleBuffered = True
        Me.Name = "NumericSlider"
        Me.Size = New System.Drawing.Size(354, 32)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtNumber As TextBox
    Friend WithEvents tmrStep As Timer
    Friend WithEvents nbMore As NiceButton
    Friend WithEvents nbLess As NiceButton
End Class
