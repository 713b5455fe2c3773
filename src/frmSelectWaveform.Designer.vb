<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectWaveform
    Inherits System.Windows.Forms.Form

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
        Me.gcLibrary = New JALVANO.GroupComboBox()
        Me.nbCancel = New JALVANO.NiceButton()
        Me.nbOK = New JALVANO.NiceButton()
        Me.SuspendLayout()
        '
        'gcLibrary
        '
        Me.gcLibrary.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.gcLibrary.DataSource = Nothing
        Me.gcLibrary.DisplayMember = "Name"
        Me.gcLibrary.Image = Nothing
        Me.gcLibrary.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.gcLibrary.ItemHeight = 48
        Me.gcLibrary.Location = New System.Drawing.Point(14, 13)
        Me.gcLibrary.MaxDropDownItems = 8
        Me.gcLibrary.Name = "gcLibrary"
        Me.gcLibrary.SelectedIndex = -1
        Me.gcLibrary.SelectedItem = Nothing
        Me.gcLibrary.Size = New System.Drawing.Size(527, 74)
        Me.gcLibrary.Sorted = True
        Me.gcLibrary.TabIndex = 0
        '
        'nbCancel
        '
        Me.nbCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nbCancel.Checked = False
        Me.nbCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.nbCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.nbCancel.Image = My.Resources.Resources.Action_Close
        Me.nbCancel.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.nbCancel.Location = New System.Drawing.Point(421, 96)
        Me.nbCancel.Name = "nbCancel"
        Me.nbCancel.Size = New System.Drawing.Size(120, 32)
        Me.nbCancel.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.nbCancel.TabIndex = 9
        Me.nbCancel.Text = "&Cancel"
        '
        'nbOK
        '
        Me.nbOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nbOK.Checked = False
        Me.nbOK.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.nbOK.DialogResult = System.Windows.Forms.DialogResult.None
        Me.nbOK.Image = My.Resources.Resources.Icon_CheckMark
        Me.nbOK.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.nbOK.Location = New System.Drawing.Point(295, 96)
        Me.nbOK.Name = "nbOK"
        Me.nbOK.Size = New System.Drawing.Size(120, 32)
        Me.nbOK.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.nbOK.TabIndex = 10
        Me.nbOK.Text = "&OK"
        '
        'frmSelectWaveform
        '
        Me.AcceptButton = Me.nbOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.nbCancel
        Me.ClientSize = New System.Drawing.Size(553, 140)
        Me.Controls.Add(Me.nbOK)
        Me.Controls.Add(Me.nbCancel)
        Me.Controls.Add(Me.gcLibrary)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectWaveform"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Waveform"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gcLibrary As JALVANO.GroupComboBox
    Friend WithEvents nbCancel As JALVANO.NiceButton
    Friend WithEvents nbOK As JALVANO.NiceButton
End Class
