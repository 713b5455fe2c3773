<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWaveEdit
    Inherits ToolTipForm

    'Form overrides dispose to clean up the component list.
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
        Me.WaveEditButtons = New JALVANO.WaveEditButtons()
        Me.WaveSumEdit = New JALVANO.WaveSumEdit()
        Me.WaveTransformEdit = New JALVANO.WaveTransformEdit()
        Me.WaveFormView = New JALVANO.WaveFormEdit()
        Me.WaveNoiseProperties = New JALVANO.WaveNoiseProperties()
        Me.WaveNameEdit = New JALVANO.WaveNameEdit()
        Me.SuspendLayout()
        '
        'WaveEditButtons
        '
        Me.WaveEditButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.WaveEditButtons.Location = New System.Drawing.Point(12, 697)
        Me.WaveEditButtons.Name = "WaveEditButtons"
        Me.WaveEditButtons.SecondaryWave = Nothing
        Me.WaveEditButtons.Size = New System.Drawing.Size(521, 42)
        Me.WaveEditButtons.TabIndex = 6
        Me.WaveEditButtons.Wave = Nothing
        '
        'WaveSumEdit
        '
        Me.WaveSumEdit.Dock = System.Windows.Forms.DockStyle.Top
        Me.WaveSumEdit.Location = New System.Drawing.Point(12, 486)
        Me.WaveSumEdit.Name = "WaveSumEdit"
        Me.WaveSumEdit.SecondaryWave = Nothing
        Me.WaveSumEdit.Size = New System.Drawing.Size(521, 211)
        Me.WaveSumEdit.TabIndex = 5
        Me.WaveSumEdit.Wave = Nothing
        '
        'WaveTransformEdit
        '
        Me.WaveTransformEdit.Dock = System.Windows.Forms.DockStyle.Top
        Me.WaveTransformEdit.Location = New System.Drawing.Point(12, 318)
        Me.WaveTransformEdit.LockedItem = Nothing
        Me.WaveTransformEdit.Name = "WaveTransformEdit"
        Me.WaveTransformEdit.SecondaryWave = Nothing
        Me.WaveTransformEdit.Size = New System.Drawing.Size(521, 168)
        Me.WaveTransformEdit.TabIndex = 4
        Me.WaveTransformEdit.Wave = Nothing
        '
        'WaveFormView
        '
        Me.WaveFormView.Dock = System.Windows.Forms.DockStyle.Top
        Me.WaveFormView.Location = New System.Drawing.Point(12, 71)
        Me.WaveFormView.Name = "WaveFormView"
        Me.WaveFormView.SecondaryWave = Nothing
        Me.WaveFormView.Size = New System.Drawing.Size(521, 247)
        Me.WaveFormView.TabIndex = 3
        Me.WaveFormView.Wave = Nothing
        '
        'WaveNoiseProperties
        '
        Me.WaveNoiseProperties.Dock = System.Windows.Forms.DockStyle.Top
        Me.WaveNoiseProperties.Location = New System.Drawing.Point(12, 41)
        Me.WaveNoiseProperties.Name = "WaveNoiseProperties"
        Me.WaveNoiseProperties.SecondaryWave = Nothing
        Me.WaveNoiseProperties.Size = New System.Drawing.Size(521, 30)
        Me.WaveNoiseProperties.TabIndex = 2
        Me.WaveNoiseProperties.Wave = Nothing
        '
        'WaveNameEdit
        '
        Me.WaveNameEdit.Dock = System.Windows.Forms.DockStyle.Top
        Me.WaveNameEdit.Location = New System.Drawing.Point(12, 11)
        Me.WaveNameEdit.Name = "WaveNameEdit"
        Me.WaveNameEdit.SecondaryWave = Nothing
        Me.WaveNameEdit.Size = New System.Drawing.Size(521, 30)
        Me.WaveNameEdit.TabIndex = 1
        Me.WaveNameEdit.Wave = Nothing
        '
        'frmWaveEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(545, 513)
        Me.Controls.Add(Me.WaveEditButtons)
        Me.Controls.Add(Me.WaveSumEdit)
        Me.Controls.Add(Me.WaveTransformEdit)
        Me.Controls.Add(Me.WaveFormView)
        Me.Controls.Add(Me.WaveNoiseProperties)
        Me.Controls.Add(Me.WaveNameEdit)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmWaveEdit"
        Me.Padding = New System.Windows.Forms.Padding(12, 11, 12, 1)
        Me.Text = "Waveform Editor"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WaveNameEdit As WaveNameEdit
    Friend WithEvents WaveNoiseProperties As WaveNoiseProperties
    Friend WithEvents WaveFormView As WaveFormEdit
    Friend WithEvents WaveTransformEdit As WaveTransformEdit
    Friend WithEvents WaveSumEdit As WaveSumEdit
    Friend WithEvents WaveEditButtons As WaveEditButtons
End Class
