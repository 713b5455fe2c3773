' Draws images or icons scaled onto new transparent bitmaps, and builds the vertical gradient
' brush used to fill waves.
Imports System.Drawing.Imaging

Public Class ImageHelper
    Public Shared Function StretchImage(Width As Integer, Height As Integer, Source As Image) As Bitmap
        Dim bmpTarget As New Bitmap(Width, Height)
        Dim g As Graphics = Graphics.FromImage(bmpTarget)
        g.Clear(Color.Gray)
        g.DrawImage(Source, 0, 0, Width, Height)
        g.Dispose()
        ' Gray marks the empty background, so any gray pixel drawn from the source also turns
        ' transparent.
        bmpTarget.MakeTransparent(Color.Gray)
        Return bmpTarget
    End Function

    Public Shared Function StretchImage(Width As Integer, Height As Integer, Source As Icon) As Bitmap
        Dim bmpTarget As New Bitmap(Width, Height)
        Dim g As Graphics = Graphics.FromImage(bmpTarget)
        g.Clear(Color.Gray)
        g.DrawIcon(Source, New Rectangle(0, 0, Width, Height))
        g.Dispose()
        ' Uses the same gray keying as the Image overload.
        bmpTarget.MakeTransparent(Color.Gray)
        Return bmpTarget
    End Function

    ''' <summary> Creates a little snippet of the brush, including its colors for the wave</summary>
    Public Shared Function CreateWaveBrush(Area As System.Drawing.Rectangle, Color1 As Color, Color2 As Color) As Drawing2D.LinearGradientBrush
        Dim linearBrush As New Drawing2D.LinearGradientBrush(Area, Color1, Color2, Drawing2D.LinearGradientMode.Vertical)
        ' The blend puts Color1 at both edges and Color2 across the middle. Over a 100-pixel-high
        ' area it fades to Color2 by 30, holds to 70 and fades back by 100.
        Dim colorBlend As New Drawing2D.ColorBlend With {.Colors = {Color1, Color2, Color2, Color1},
                                                            .Positions = {0.0F, 0.3F, 0.7F, 1.0F}}
        linearBrush.InterpolationColors = colorBlend
        Return linearBrush
    End Function
End Class
