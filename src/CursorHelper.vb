Imports System.Runtime.InteropServices

''' <summary>
''' Builds Cursor objects from images through CreateIconIndirect.
''' </summary>
Public Class CursorHelper
    <DllImport("user32.dll")>
    Private Shared Function CreateIconIndirect(iconInfo As IntPtr) As IntPtr
    End Function

    <DllImport("user32.dll", CharSet:=CharSet.Auto)>
    Private Shared Function DestroyIcon(handle As IntPtr) As Boolean
    End Function

    <DllImport("gdi32.dll")>
    Private Shared Function DeleteObject(hObject As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Field order and types mirror the Win32 ICONINFO layout. Sequential keeps that order when
    ''' marshalled, so the fields must not be reordered.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure IconInfo
        ''' <summary>
        ''' False makes the result a cursor, so the hotspot fields are used.
        ''' </summary>
        Public fIcon As Boolean
        Public xHotspot As Integer
        Public yHotspot As Integer
        Public hbmMask As IntPtr
        Public hbmColor As IntPtr
    End Structure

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
        Return CreateCursor(bmp, HotSpotX, HotSpotY)
    End Function

    ''' <summary>Creates a Cursor out of a bitmap</summary>
    ''' <param name="bmp">The bitmap we want to transform to a cursor</param>
    ''' <param name="HotSpotX">The X Coordinate of the hotspot of the cursor (Where the click actually occurs)</param>
    ''' <param name="HotSpotY">The Y Coordinate of the hotspot of the cursor (Where the click actually occurs)</param>
    ''' <returns>The created cursor</returns>
    ''' <see>https://stackoverflow.com/questions/11762755/c-sharp-creating-a-mouse-trail</see>
    Public Shared Function CreateCursor(bmp As Bitmap, HotSpotX As Integer, HotSpotY As Integer) As Cursor
        Dim tmp As IconInfo = New IconInfo()
        tmp.xHotspot = HotSpotX
        tmp.yHotspot = HotSpotY
        tmp.fIcon = False
        ' CreateIconIndirect copies the bitmaps, so the GDI handles from GetHbitmap are deleted
        ' right after the call.
        tmp.hbmMask = bmp.GetHbitmap()
        tmp.hbmColor = bmp.GetHbitmap()

        ' Unmanaged memory is needed to pass the structure by pointer to the native call.
        Dim ptr As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(tmp))
        Marshal.StructureToPtr(tmp, ptr, True)
        Dim iconHandle As IntPtr = CreateIconIndirect(ptr)
        DestroyIcon(ptr)
        DeleteObject(tmp.hbmMask)
        DeleteObject(tmp.hbmColor)

        Return New Cursor(iconHandle)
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

        Dim tmp As IconInfo = New IconInfo()
        ' The cursor is drawn at the origin, so its own hotspot still applies.
        tmp.xHotspot = Cursor.HotSpot.X
        tmp.yHotspot = Cursor.HotSpot.Y
        tmp.fIcon = False
        tmp.hbmMask = bmp.GetHbitmap()
        tmp.hbmColor = bmp.GetHbitmap()

        Dim ptr As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(tmp))
        Marshal.StructureToPtr(tmp, ptr, True)
        Dim iconHandle As IntPtr = CreateIconIndirect(ptr)
        DestroyIcon(ptr)
        DeleteObject(tmp.hbmMask)
        DeleteObject(tmp.hbmColor)
        g.Dispose()
        Return New Cursor(iconHandle)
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


        Dim ii As IconInfo = New IconInfo()
        ii.xHotspot = cWidth + HotSpotX - 1
        ii.yHotspot = cHeigth + HotSpotY - 1
        ii.fIcon = False
        ii.hbmMask = tmp.GetHbitmap()
        ii.hbmColor = tmp.GetHbitmap()


        Dim ptr As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(ii))
        Marshal.StructureToPtr(ii, ptr, True)
        Dim iconHandle As IntPtr = CreateIconIndirect(ptr)
        DestroyIcon(ptr)
        DeleteObject(ii.hbmMask)
        DeleteObject(ii.hbmColor)
        gr.Dispose()

        Return New Cursor(iconHandle)
    End Function

End Class
