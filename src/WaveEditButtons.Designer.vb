<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WaveEditButtons
    Inherits System.Windows.Forms.UserControl


    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.nbSave = New JALVANO.NiceButton()
        Me.nbClose = New JALVANO.NiceButton()
        Me.sbSaveAs = New JALVANO.SplitButton()
        Me.SuspendLayout()
        '
        'nbSave
        '
        Me.nbSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nbSave.Checked = False
        Me.nbSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.nbSave.DialogResult = System.Windows.Forms.DialogResult.None
        Me.nbSave.Image = My.Resources.Resources.Action_Save
        Me.nbSave.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.nbSave.Location = New System.Drawing.Point(305, 0)
        Me.nbSave.Name = "nbSave"
        Me.nbSave.Size = New System.Drawing.Size(120, 32)
        Me.nbSave.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.nbSave.TabIndex = 6
        Me.nbSave.Text = "Save"
        '
        'nbClose
        '
        Me.nbClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nbClose.Checked = False
        Me.nbClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.nbClose.DialogResult = System.Windows.Forms.DialogResult.None
        Me.nbClose.Image = My.Resources.Resources.Action_Close
        Me.nbClose.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.nbClose.Location = New System.Drawing.Point(431, 0)
        Me.nbClose.Name = "nbClose"
        Me.nbClose.Size = New System.Drawing.Size(120, 32)
        Me.nbClose.Style = JALVANO.NiceButton.NiceButtonStyle.Standard
        Me.nbClose.TabIndex = 7
        Me.nbClose.Text = "Close"
        '
        'sbSaveAs
        '
        Me.sbSaveAs.ContentAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.sbSaveAs.Image = My.Resources.Resources.Action_SaveAs
        Me.sbSaveAs.ImageScaleSize = New System.Drawing.Size(24, 24)
        Me.sbSaveAs.Location = New System.Drawing.Point(0, 0)
        Me.sbSaveAs.Name = "sbSaveAs"
        Me.sbSaveAs.SelectedItem = Nothing
        Me.sbSaveAs.Size = New System.Drawing.Size(150, 32)
        Me.sbSaveAs.TabIndex = 8
        '
        'WaveEditButtons
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.sbSaveAs)
        Me.Controls.Add(Me.nbClose)
        Me.Controls.Add(Me.nbSave)
        Me.DoubleBuffered = True
        Me.Name = "WaveEditButtons"
        Me.Size = New System.Drawing.Size(551, 59)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents nbSave As NiceButton
    Friend WithEvents nbClose As NiceButton
    Friend WithEvents sbSaveAs As SplitButton
End Class
