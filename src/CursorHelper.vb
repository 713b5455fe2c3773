''' <summary>
''' Builds Cursor objects from images, written as a cursor file that Cursor reads back.
''' </summary>
Public Class CursorHelper

    ''' <summary>Creates a Cursor out of an Image</summary>
    ''' <param name="image">The image we want to transform to a cursor</param>
    ''' <param name="HotSpotX">The X Coordinate of the hotspot of the cursor (Where the click actually occurs)</param>
    ''' <param name="HotSpotY">The Y Coordinate of the hotspot of the cursor (Where the click actually occurs)</param>
    ''' <returns>The created cursor</returns>
    ''' <see>https://stackoverflow.com/questions/11762755/c-sharp-creating-a-mouse-trail</see>
    Public Shared Function CreateCursor(image As Image, Width As Integer, Height As Integer, HotSpotX As Integer, HotSpotY As Integer) As Cursor
        ' The image is scaled to Width x Height. The hotspot must lie inside, or SetPixel throws.
        Dim bmp = New Bitmap(Width, Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.DrawImage(image, 0, 0, Width, Height)
        bmp.SetPixel(HotSpotX, HotSpotY, Color.Yellow)
        g.Dispose()
        ' The cursor is read from a copy of the pixels, so the bitmap can go.
        CreateCursor = CreateCursor(bmp, HotSpotX, HotSpotY)
        bmp.Dispose()
    End Function

    ''' <summary>Creates a Cursor out of a bitmap</summary>
    ''' <param name="bmp">The bitmap we want to transform to a cursor</param>
    ''' <param name="HotSpotX">The X Coordinate of the hotspot of the cursor (Where the click actually occurs)</param>
    ''' <param name="HotSpotY">The Y Coordinate of the hotspot of the cursor (Where the click actually occurs)</param>
    ''' <returns>The created cursor</returns>
    Public Shared Function CreateCursor(bmp As Bitmap, HotSpotX As Integer, HotSpotY As Integer) As Cursor
        ' A cursor file holds one 32-bit image, stored bottom-up with a doubled height, followed
        ' by its all-clear AND mask of 1 bit a pixel, each row padded to 4 bytes.
        Dim iMaskRow As Integer = ((bmp.Width + 31) \ 32) * 4
        Dim iImageSize As Integer = 40 + bmp.Width * bmp.Height * 4 + iMaskRow * bmp.Height
        Dim oStream As New IO.MemoryStream
        Dim w As New IO.BinaryWriter(oStream)
        w.Write(0S) : w.Write(2S) : w.Write(1S)
        w.Write(CByte(bmp.Width And 255)) : w.Write(CByte(bmp.Height And 255)) : w.Write(CByte(0)) : w.Write(CByte(0))
        w.Write(CShort(HotSpotX)) : w.Write(CShort(HotSpotY)) : w.Write(iImageSize) : w.Write(22)
        w.Write(40) : w.Write(bmp.Width) : w.Write(bmp.Height * 2) : w.Write(1S) : w.Write(32S)
        w.Write(0) : w.Write(0) : w.Write(0) : w.Write(0) : w.Write(0) : w.Write(0)
        For y As Integer = bmp.Height - 1 To 0 Step -1
            For x As Integer = 0 To bmp.Width - 1
                w.Write(bmp.GetPixel(x, y).ToArgb)
            Next
        Next
        w.Write(New Byte(iMaskRow * bmp.Height - 1) {})
        oStream.Position = 0
        Return New Cursor(oStream)
    End Function

    ''' <summary>Adds an image on the bottom right of a standard cursor</summary>
    ''' <param name="Cursor">The standard cursor that we want to add an image to (usually the WindowsDefaultCursor of a form)</param>
    ''' <param name="Image">The image</param>
    ''' <returns>The created cursor</returns>
    ''' <see>https://stackoverflow.com/questions/11762755/c-sharp-creating-a-mouse-trail</see>
    Public Shared Function CreateCursor(Cursor As Cursor, Image As Image) As Cursor
        ' Half a cursor of margin puts the image at the bottom right of the cursor's centre. The
        ' cursor is drawn afterwards so it stays on top. Example: a 32x32 cursor and a 16x16 image
        ' give a 32x32 bitmap with the image at (16,16).
        Dim bmp As Bitmap = New Bitmap((Cursor.Size.Width \ 2) + Image.Width,
                           (Cursor.Size.Height \ 2) + Image.Height)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.DrawImageUnscaled(Image, Cursor.Size.Width \ 2, Cursor.Size.Height \ 2)
        Cursor.Draw(g, New Rectangle(0, 0, Cursor.Size.Width, Cursor.Size.Height))

        g.Dispose()
        ' The cursor is drawn at the origin, so its own hotspot still applies.
        CreateCursor = CreateCursor(bmp, Cursor.HotSpot.X, Cursor.HotSpot.Y)
        bmp.Dispose()
    End Function

    ''' <summary>Adds a bitmap on the bottom right of a standard cursor</summary>
    ''' <param name="cursor">The standard cursor that we want to add an image to (usually the WindowsDefaultCursor of a form)</param>
    ''' <param name="bmp">The bitmap we want to transform to a cursor</param>
    ''' <param name="HotSpotX">The X Coordinate of the hotspot of the cursor (Where the click actually occurs)</param>
    ''' <param name="HotSpotY">The Y Coordinate of the hotspot of the cursor (Where the click actually occurs)</param>
    ''' <returns>The created cursor</returns>
    ''' <see>https://stackoverflow.com/questions/11762755/c-sharp-creating-a-mouse-trail</see>
    Public Shared Function CreateCursor(cursor As Cursor, bmp As Bitmap, HotSpotX As Integer, HotSpotY As Integer) As Cursor
        Dim cWidth As Integer = cursor.Size.Width
        Dim cHeigth As Integer = cursor.Size.Height

        ' A full cursor size of margin on every side lets the cursor be shifted by the hotspot
        ' offsets without clipping. Example: a 32x32 cursor and a 16x16 bitmap give 80x80, with
        ' the bitmap at (32,32).
        Dim tmp As New Bitmap((cWidth * 2) + bmp.Width, (cHeigth * 2) + bmp.Height)
        Dim gr As Graphics = Graphics.FromImage(tmp)
        gr.DrawImageUnscaled(bmp, cWidth, cHeigth)
        ' This shift puts the cursor's hotspot on pixel (HotSpotX, HotSpotY) of bmp.
        cursor.Draw(gr, New Rectangle(cWidth + HotSpotX - cursor.HotSpot.X, cHeigth + HotSpotY - cursor.HotSpot.Y, tmp.Width, tmp.Height))

        gr.Dispose()

        CreateCursor = CreateCursor(tmp, cWidth + HotSpotX - 1, cHeigth + HotSpotY - 1)
        tmp.Dispose()
    End Function

End Class
