''' <summary>
''' Freehand tool: each mouse move steps a Y value column by column from LastEditY, turns it into a
''' sample with YtoSample and writes it to the edit wave, and on release ApplyChanges writes the
''' stroke back into the wave.
''' </summary>
Public Class WaveEditDraw
    Inherits WaveFormToolAbstract

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Draw Waveform"
        End Get
    End Property

    Protected Friend Overrides Sub ToolAddPoint(ByVal Location As Point)
        If Math.Abs(Location.X - LastEditX) <= 1 Then
            SetSample(Location.X, YtoSample(Location.Y))
        ElseIf LastEditX < Location.X Then
            ' Y changes by a fixed amount per column and is updated before each write, so the
            ' column at LastEditX already gets one step applied; moving left divides by a negative
            ' width, so adding the step heads the same way.
            Dim sampleStep As Single = CSng((LastEditY - Location.Y) / (Location.X - LastEditX))
            Dim y As Single = LastEditY
            For i As Integer = LastEditX To Location.X
                y -= sampleStep
                SetSample(i, YtoSample(CInt(y)))
            Next
        ElseIf LastEditX > Location.X Then
            Dim sampleStep As Single = CSng((LastEditY - Location.Y) / (Location.X - LastEditX))
            Dim y As Single = LastEditY
            For i As Integer = LastEditX To Location.X Step -1
                y += sampleStep
                SetSample(i, YtoSample(CInt(y)))
            Next
        End If
    End Sub

    Protected Friend Overrides Sub ToolEnd(ByVal Location As Point)
        ApplyChanges()
    End Sub

    Protected Friend Overrides Sub ToolStart(ByVal Location As Point)
    End Sub

End Class
