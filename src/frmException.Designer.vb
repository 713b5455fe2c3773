<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmException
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
        Me.lblLink = New System.Windows.Forms.LinkLabel()
        Me.txtException = New System.Windows.Forms.TextBox()
        Me.btnCloseApplication = New System.Windows.Forms.Button()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblLink
        '
        Me.lblLink.LinkArea = New System.Windows.Forms.LinkArea(81, 65)
        Me.lblLink.Location = New System.Drawing.Point(14, 17)
        Me.lblLink.Name = "lblLink"
        Me.lblLink.Size = New System.Drawing.Size(813, 38)
        Me.lblLink.TabIndex = 1
        Me.lblLink.TabStop = True
        Me.lblLink.Text = "An unhandled exception occured in JALVANO. Please take a few minutes to report it on " &
    "https://tracker.example/sample-owner/waveform-manager-app/issues/."
        Me.lblLink.UseCompatibleTextRendering = True
        '
        'txtException
        '
        Me.txtException.Location = New System.Drawing.Point(14, 58)
        Me.txtException.Multiline = True
        Me.txtException.Name = "txtException"
        Me.txtException.Size = New System.Drawing.Size(813, 188)
        Me.txtException.TabIndex = 2
        '
        'btnCloseApplication
        '
        Me.btnCloseApplication.Location = New System.Drawing.Point(697, 252)
        Me.btnCloseApplication.Name = "btnCloseApplication"
        Me.btnCloseApplication.Size = New System.Drawing.Size(130, 30)
        Me.btnCloseApplication.TabIndex = 3
        Me.btnCloseApplication.Text = "Close Application"
        Me.btnCloseApplication.UseVisualStyleBackColor = True
        '
        'btnCopy
        '
        Me.btnCopy.Location = New System.Drawing.Point(561, 252)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(130, 30)
        Me.btnCopy.TabIndex = 4
        Me.btnCopy.Text = "Copy to Clipboard"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'frmException
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(841, 294)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.btnCloseApplication)
        Me.Controls.Add(Me.txtException)
        Me.Controls.Add(Me.lblLink)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmException"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Unhandled Eception in JALVANO"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblLink As LinkLabel
    Friend WithEvents txtException As TextBox
    Friend WithEvents btnCloseApplication As Button
    Friend WithEvents btnCopy As Button
End Class
