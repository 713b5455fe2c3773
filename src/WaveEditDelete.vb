''' <summary>
''' Eraser tool: mouse moves zero the edit wave between the previous and the current column, and on
''' release ApplyChanges writes the stroke's span back into the wave.
''' </summary>
Public Class WaveEditDelete
    Inherits WaveFormToolAbstract

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Eraser"
        End Get
    End Property

    Protected Friend Overrides Sub ToolAddPoint(ByVal Location As Point)
        ' Within one column only the current column is zeroed; otherwise the loop walks from the
        ' previous column to the new one, both ends included.
        If Math.Abs(Location.X - LastEditX) <= 1 Then
            SetSample(Location.X, 0)
        ElseIf LastEditX < Location.X Then
            For i As Integer = LastEditX To Location.X
                SetSample(i, 0)
            Next
        ElseIf LastEditX > Location.X Then
            For i As Integer = LastEditX To Location.X Step -1
                SetSample(i, 0)
            Next
        End If
    End Sub

    Protected Friend Overrides Sub ToolEnd(ByVal Location As Point)
        ApplyChanges()
    End Sub

    Protected Friend Overrides Sub ToolStart(ByVal Location As Point)
    End Sub

End Class
