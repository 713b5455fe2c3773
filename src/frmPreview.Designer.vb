<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPreview
    Inherits ToolTipForm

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.nbZoomIn = New JALVANO.NiceButton()
        Me.nbZoomOut = New JALVANO.NiceButton()
        Me.nbZoomToFit = New JALVANO.NiceButton()
        Me.pnlPreview = New System.Windows.Forms.Panel()
        Me.picPreview = New System.Windows.Forms.PictureBox()
        Me.pnlPreview.SuspendLayout()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nbZoomIn
        '
        Me.nbZoomIn.Image = My.Resources.Resources.ZoomIn
        Me.nbZoomIn.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.nbZoomIn.Location = New System.Drawing.Point(12, 12)
        Me.nbZoomIn.Name = "nbZoomIn"
        Me.nbZoomIn.Size = New System.Drawing.Size(110, 32)
        Me.nbZoomIn.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.nbZoomIn.TabIndex = 0
        Me.nbZoomIn.Text = "Zoom In"
        '
        'nbZoomOut
        '
        Me.nbZoomOut.Image = My.Resources.Resources.ZoomOut
        Me.nbZoomOut.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.nbZoomOut.Location = New System.Drawing.Point(128, 12)
        Me.nbZoomOut.Name = "nbZoomOut"
        Me.nbZoomOut.Size = New System.Drawing.Size(110, 32)
        Me.nbZoomOut.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.nbZoomOut.TabIndex = 1
        Me.nbZoomOut.Text = "Zoom Out"
        '
        'nbZoomToFit
        '
        Me.nbZoomToFit.Image = My.Resources.Resources.ZoomToFit
        Me.nbZoomToFit.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.nbZoomToFit.Location = New System.Drawing.Point(244, 12)
        Me.nbZoomToFit.Name = "nbZoomToFit"
        Me.nbZoomToFit.Size = New System.Drawing.Size(110, 32)
        Me.nbZoomToFit.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.nbZoomToFit.TabIndex = 2
        Me.nbZoomToFit.Text = "Zoom to Fit"
        '
        'pnlPreview
        '
        Me.pnlPreview.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPreview.AutoScroll = True
        Me.pnlPreview.Controls.Add(Me.picPreview)
        Me.pnlPreview.Location = New System.Drawing.Point(12, 50)
        Me.pnlPreview.Name = "pnlPreview"
        Me.pnlPreview.Size = New System.Drawing.Size(760, 500)
        Me.pnlPreview.TabIndex = 3
        '
        'picPreview
        '
        Me.picPreview.Location = New System.Drawing.Point(0, 0)
        Me.picPreview.Name = "picPreview"
        Me.picPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picPreview.TabIndex = 0
        Me.picPreview.TabStop = False
        '
        'frmPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.nbZoomIn)
        Me.Controls.Add(Me.nbZoomOut)
        Me.Controls.Add(Me.nbZoomToFit)
        Me.Controls.Add(Me.pnlPreview)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmPreview"
        Me.Text = "Cheat Sheet Preview"
        Me.pnlPreview.ResumeLayout(False)
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents nbZoomIn As JALVANO.NiceButton
    Friend WithEvents nbZoomOut As JALVANO.NiceButton
    Friend WithEvents nbZoomToFit As JALVANO.NiceButton
    Friend WithEvents pnlPreview As System.Windows.Forms.Panel
    Friend WithEvents picPreview As System.Windows.Forms.PictureBox
End Class
