''' <summary>
''' Text display control whose content is aligned middle-left by default.
''' </summary>
Public Class NiceLabel
    Inherits NiceControl

    Public Sub New()
        MyBase.New(ControlType.Control, False)

        Me.ContentAlignment = ContentAlignment.MiddleLeft

    End Sub

End Class
