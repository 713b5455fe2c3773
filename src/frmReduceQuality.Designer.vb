<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReduceQuality
    Inherits ToolTipForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMaxSamples = New System.Windows.Forms.Label()
        Me.cbMaxSamples = New JALVANO.NiceComboBox()
        Me.lblResolution = New System.Windows.Forms.Label()
        Me.cbResolution = New JALVANO.NiceComboBox()
        Me.btnOK = New JALVANO.NiceButton()
        Me.btnCancel = New JALVANO.NiceButton()
        Me.SuspendLayout()
        '
        'lblMaxSamples
        '
        Me.lblMaxSamples.AutoSize = True
        Me.lblMaxSamples.Location = New System.Drawing.Point(30, 31)
        Me.lblMaxSamples.Name = "lblMaxSamples"
        Me.lblMaxSamples.Size = New System.Drawing.Size(141, 14)
        Me.lblMaxSamples.TabIndex = 0
        Me.lblMaxSamples.Text = "Max. Samples per Wave:"
        '
        'cbMaxSamples
        '
        Me.cbMaxSamples.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbMaxSamples.DataSource = Nothing
        Me.cbMaxSamples.DisplayMember = Nothing
        Me.cbMaxSamples.Image = Nothing
        Me.cbMaxSamples.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.cbMaxSamples.ItemHeight = 0
        Me.cbMaxSamples.Location = New System.Drawing.Point(177, 26)
        Me.cbMaxSamples.MaxDropDownItems = 8
        Me.cbMaxSamples.Name = "cbMaxSamples"
        Me.cbMaxSamples.SelectedIndex = -1
        Me.cbMaxSamples.SelectedItem = Nothing
        Me.cbMaxSamples.Size = New System.Drawing.Size(105, 23)
        Me.cbMaxSamples.TabIndex = 1
        Me.cbMaxSamples.UseCustomBackColor = False
        Me.cbMaxSamples.UseCustomForeColor = False
        '
        'lblResolution
        '
        Me.lblResolution.AutoSize = True
        Me.lblResolution.Location = New System.Drawing.Point(30, 80)
        Me.lblResolution.Name = "lblResolution"
        Me.lblResolution.Size = New System.Drawing.Size(67, 14)
        Me.lblResolution.TabIndex = 2
        Me.lblResolution.Text = "Resolution:"
        '
        'cbResolution
        '
        Me.cbResolution.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbResolution.DataSource = Nothing
        Me.cbResolution.DisplayMember = Nothing
        Me.cbResolution.Image = Nothing
        Me.cbResolution.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.cbResolution.ItemHeight = 0
        Me.cbResolution.Location = New System.Drawing.Point(177, 75)
        Me.cbResolution.MaxDropDownItems = 8
        Me.cbResolution.Name = "cbResolution"
        Me.cbResolution.SelectedIndex = -1
        Me.cbResolution.SelectedItem = Nothing
        Me.cbResolution.Size = New System.Drawing.Size(105, 23)
        Me.cbResolution.TabIndex = 3
        Me.cbResolution.UseCustomBackColor = False
        Me.cbResolution.UseCustomForeColor = False
        '
        'btnOK
        '
        Me.btnOK.Checked = False
        Me.btnOK.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Image = Nothing
        Me.btnOK.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnOK.Location = New System.Drawing.Point(33, 122)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(102, 27)
        Me.btnOK.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseCustomBackColor = False
        Me.btnOK.UseCustomForeColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Checked = False
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Image = Nothing
        Me.btnCancel.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.btnCancel.Location = New System.Drawing.Point(180, 122)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(102, 27)
        Me.btnCancel.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseCustomBackColor = False
        Me.btnCancel.UseCustomForeColor = False
        '
        'frmReduceQuality
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(316, 177)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cbResolution)
        Me.Controls.Add(Me.lblResolution)
        Me.Controls.Add(Me.cbMaxSamples)
        Me.Controls.Add(Me.lblMaxSamples)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReduceQuality"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Reduce Quality"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblMaxSamples As System.Windows.Forms.Label
    Friend WithEvents cbMaxSamples As JALVANO.NiceComboBox
    Friend WithEvents lblResolution As System.Windows.Forms.Label
    Friend WithEvents cbResolution As JALVANO.NiceComboBox
    Friend WithEvents btnOK As JALVANO.NiceButton
    Friend WithEvents btnCancel As JALVANO.NiceButton
End Class
