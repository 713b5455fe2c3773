''' <summary>
''' Shows the cheat sheet of frmExportROM. The sheet is drawn at 300 dpi, so it opens fitted into
''' the window; the buttons scale it from there.
''' </summary>
Public Class frmPreview

    Public Sub New(Image As Bitmap)
        InitializeComponent()

        picPreview.Image = Image
    End Sub

    Private Sub frmPreview_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ZoomToFit()
    End Sub

    Private Sub nbZoomIn_Click(sender As Object, e As EventArgs) Handles nbZoomIn.Click
        picPreview.Size = New Size(CInt(picPreview.Width * 1.25), CInt(picPreview.Height * 1.25))
    End Sub

    Private Sub nbZoomOut_Click(sender As Object, e As EventArgs) Handles nbZoomOut.Click
        picPreview.Size = New Size(CInt(picPreview.Width / 1.25), CInt(picPreview.Height / 1.25))
    End Sub

    Private Sub nbZoomToFit_Click(sender As Object, e As EventArgs) Handles nbZoomToFit.Click
        ZoomToFit()
    End Sub

    ''' <summary>
    ''' Scales the picture, keeping its proportions, to the largest size the panel shows whole.
    ''' </summary>
    Private Sub ZoomToFit()
        Dim fScale As Single = Math.Min(pnlPreview.ClientSize.Width / picPreview.Image.Width, pnlPreview.ClientSize.Height / picPreview.Image.Height)
        pnlPreview.AutoScrollPosition = Point.Empty
        picPreview.Location = Point.Empty
        picPreview.Size = New Size(CInt(picPreview.Image.Width * fScale), CInt(picPreview.Image.Height * fScale))
    End Sub
End Class
