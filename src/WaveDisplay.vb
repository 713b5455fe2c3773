' A user control that draws up to three waveforms (a primary, a secondary and a selection wave)
' into an inner picture box, one vertical bar per pixel column, over a gradient background. Zoom
' makes the picture box wider than the control, and a horizontal scrollbar slides it sideways.
' Mouse events from the picture box are raised again as the control's own events, so the host can
' turn drags into SelStart and SelectionEnd values, given in picture-box pixels. Setting a
' selection bound invalidates only that strip of columns. A finished calculation in any wave
' object repaints the whole picture.
Option Explicit On

Imports NAudio.Wave

Public Class WaveDisplay

    Public Event _
        WaveMouseDown(sender As Object, e As MouseEventArgs)

    Public Event _
        WaveMouseMove(sender As Object, e As MouseEventArgs)

    Public Event _
        WaveMouseUp(sender As Object, e As MouseEventArgs)

    Public Event _
        WaveMouseLeave(sender As Object, e As EventArgs)

    Public Event _
        ZoomFactorChanged(sender As Object, e As EventArgs)

    ''' <summary>
    ''' WithEvents is needed so the CalculationComplete handlers further down can repaint once a
    ''' wave's data is ready.
    ''' </summary>
    Private WithEvents moWave As WaveAbstract
    Private WithEvents moSecondaryWave As WaveAbstract
    ''' <summary>
    ''' Unlike the other two waves, this one is read directly by picture-box column, with no scaling
    ''' to its sample count.
    ''' </summary>
    Private WithEvents moSelectionWave As WaveAbstract
    ''' <summary>
    ''' Percent of the client width given to the picture box: at 100 or below it fits exactly, and
    ''' above 100 the scrollbar is shown.
    ''' </summary>
    Private miZoomFactor As Integer = 100
    Private mbShowZoomControls As Boolean = True

#Region "Selection"
    ''' <summary>
    ''' Both bounds are picture-box pixel columns; a selection is drawn only when the end is greater
    ''' than the start and SelectionWave is set.
    ''' </summary>
    Private miSelectionStart As Integer = 0
    Private miSelectionEnd As Integer = 0
#End Region

#Region "Members"
    ''' <summary>
    ''' Shadows the base AutoScroll: the setter ignores its value and forces the base off, and the
    ''' getter always reports False, because scrolling is done by HScroll moving picWave instead.
    ''' </summary>
    Private Property AutoScroll() As Boolean

        Set(value As Boolean)
            MyBase.AutoScroll = False
        End Set

        Get
            AutoScroll = False
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Under zoom this is larger than the visible width; for example a 400-pixel client at 150
    ''' percent gives 600.
    ''' </summary>
    ReadOnly Property WaveWidth As Integer
        Get
            Return picWave.Width
        End Get
    End Property

    Property Wave As WaveAbstract
        Get
            Wave = moWave
        End Get
        Set(value As WaveAbstract)
            moWave = value
            picWave.Refresh()
        End Set
    End Property

    Property SecondaryWave As WaveAbstract
        Get
            SecondaryWave = moSecondaryWave
        End Get
        Set(value As WaveAbstract)
            moSecondaryWave = value
            picWave.Refresh()
        End Set
    End Property

    Property SelectionWave As WaveAbstract
        Get
            SelectionWave = moSelectionWave
        End Get
        Set(value As WaveAbstract)
            moSelectionWave = value
            ' Removing the selection wave also resets both bounds to 0, so a later wave starts
            ' with no selection.
            If moSelectionWave Is Nothing Then
                miSelectionStart = 0
                miSelectionEnd = 0
            End If
            Refresh()
        End Set
    End Property

    Property ZoomFactor() As Integer
        Get
            ZoomFactor = miZoomFactor
        End Get
        Set(value As Integer)
            ' The layout is recomputed before the event is raised, so listeners already see the
            ' new picture-box width.
            miZoomFactor = value
            WaveDisplay_ClientSizeChanged(Me, EventArgs.Empty)
            RaiseEvent ZoomFactorChanged(Me, EventArgs.Empty)
        End Set
    End Property

#Region "Selection"
    Property SelStart() As Integer
        Get
            SelStart = miSelectionStart
        End Get
        Set(value As Integer)
            ' Values outside 0 to picWave width minus 1 are ignored without error, and only a
            ' non-empty range is repainted.
            If value >= 0 And value < picWave.ClientRectangle.Width Then
                miSelectionStart = value
                If miSelectionEnd > miSelectionStart Then
                    UpdateWave(miSelectionStart, miSelectionEnd - miSelectionStart)
                End If
            End If
        End Set
    End Property

    Property SelectionEnd() As Integer
        Get
            SelectionEnd = miSelectionEnd
        End Get
        Set(value As Integer)
            ' Same range check as SelStart, so the end must also lie within the picture box's
            ' columns.
            If value >= 0 And value < picWave.ClientRectangle.Width Then
                miSelectionEnd = value
                If miSelectionEnd > miSelectionStart Then
                    UpdateWave(miSelectionStart, miSelectionEnd - miSelectionStart)
                End If
            End If
        End Set
    End Property
#End Region

#Region "Overloads"
    ''' <summary>
    ''' Invalidates a full-height vertical strip; Paint then receives it as ClipRectangle and
    ''' redraws only those columns.
    ''' </summary>
    Public Sub UpdateWave(xMin As Integer, width As Integer)
        picWave.Invalidate(New Rectangle(xMin, 0, width, picWave.ClientRectangle.Height))
    End Sub
#End Region

#Region "Event Handlers"

#Region "PicWave"
    ''' <summary>
    ''' The picture box is passed on as sender, so e.Location is in picture-box coordinates, the
    ''' same units as the selection bounds.
    ''' </summary>
    Private Sub picWave_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picWave.MouseDown
        RaiseEvent WaveMouseDown(sender, e)
    End Sub

    Private Sub picWave_MouseLeave(sender As Object, e As System.EventArgs) Handles picWave.MouseLeave
        RaiseEvent WaveMouseLeave(sender, e)
    End Sub

    Private Sub picWave_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picWave.MouseMove
        RaiseEvent WaveMouseMove(sender, e)
    End Sub

    Private Sub picWave_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles picWave.MouseUp
        RaiseEvent WaveMouseUp(sender, e)
    End Sub

    ''' <summary>
    ''' Paints only the clipped columns: background, then the selection band, then one bar per
    ''' column, and the centre line last so it stays on top.
    ''' </summary>
    Private Sub picWave_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles picWave.Paint
        Dim WaveColor2 As Color _
                = Color.FromArgb(My.Settings.WaveEditWave2Alpha,
                                 My.Settings.WaveEditWave2Dark)

        Dim WaveColor2Light As Color _
                = Color.FromArgb(My.Settings.WaveEditWave2Alpha,
                                 My.Settings.WaveEditWave2Light)

        ' The background covers only the clip's columns but always the full height, because bars
        ' are drawn from the centre in either direction.
        Dim RectBackGround As Rectangle _
            = New Rectangle(e.ClipRectangle.Left, 0,
                            e.ClipRectangle.Width,
                            picWave.ClientRectangle.Height)
        Dim BrushBackGround As Brush _
            = ImageHelper.CreateWaveBrush(RectBackGround,
                                          My.Settings.WaveEditBackLight,
                                          My.Settings.WaveEditBackDark)
        e.Graphics.FillRectangle(BrushBackGround, RectBackGround)
        BrushBackGround.Dispose()


        If (miSelectionEnd > miSelectionStart And
            Not moSelectionWave Is Nothing) Then
            Dim RectSelection As Rectangle _
                = New Rectangle(miSelectionStart, 0,
                                miSelectionEnd - miSelectionStart,
                                Me.ClientRectangle.Height)

            ' The selection gradient is built only when the dirty region touches the selection.
            If e.ClipRectangle.IntersectsWith(RectSelection) Then
                Dim BrushSelBackGround As Brush _
                    = ImageHelper.CreateWaveBrush(RectSelection,
                                                  My.Settings.WaveSelectionBackLight,
                                                  My.Settings.WaveSelectionBackDark)
                e.Graphics.FillRectangle(BrushSelBackGround, RectSelection)
                BrushSelBackGround.Dispose()
            End If
        End If

        Dim width As Integer

        ' Used below to scale column positions onto wave sample indexes.
        width = picWave.ClientRectangle.Width

        'Reference point (0).
        Dim c0 As Integer = CInt(picWave.ClientRectangle.Height / 2)
        ' Same condition as the band test above, evaluated once for the per-column loop.
        Dim bSelectionVisible As Boolean _
            = (miSelectionEnd > miSelectionStart And
               Not moSelectionWave Is Nothing)

        For x As Integer = e.ClipRectangle.X To e.ClipRectangle.Right
            ' Columns inside the selection draw only the selection wave and skip both other waves
            ' through Continue For.
            If x >= miSelectionStart And
                x <= miSelectionEnd And
                bSelectionVisible = True Then
                ' A sample is scaled by half the height: with c0 = 100, a value of 0.5 draws from
                ' 100 up to 50, and a negative value draws downward.
                Dim fSelectionMax As Single = moSelectionWave(x)
                Dim lSelectionMax As Integer _
                    = CInt(c0 * fSelectionMax)

                ' The brush rectangle reaches |l|+1 above and below the centre, so the gradient
                ' covers the bar whichever way it points.
                Dim objSelBrush As Brush _
                    = ImageHelper.CreateWaveBrush(New Rectangle(x, c0 - Math.Abs(lSelectionMax) - 1, 1, 2 * Math.Abs(lSelectionMax) + 2),
                                                  My.Settings.WaveSelectionForeDark,
                                                  My.Settings.WaveSelectionForeLight)

                Dim ObjMax As Pen = New Pen(objSelBrush)
                ' A zero-height bar is skipped rather than drawn as a single point.
                If Not lSelectionMax = 0 Then _
                    e.Graphics.DrawLine(ObjMax, x, c0, x, c0 - lSelectionMax)
                ObjMax.Dispose()
                objSelBrush.Dispose()

                Continue For
            End If

            If moWave IsNot Nothing Then
                ' Maps column 0..width-1 linearly onto sample 0..Size-1; for example Size 1001,
                ' width 501 and x = 250 give 1000*250/500 = 500.
                Dim fMax As Single = moWave(CInt((moWave.Size - 1) * x / (width - 1)))
                Dim lMax As Integer = CInt(c0 * fMax)

                Dim objBrush As Brush _
                    = ImageHelper.CreateWaveBrush(New Rectangle(x, c0 - Math.Abs(lMax) - 1, 1, 2 * Math.Abs(lMax) + 2),
                                                  My.Settings.WaveEditWave1Dark,
                                                  My.Settings.WaveEditWave1Light)
                Dim ObjMax As Pen = New Pen(objBrush)

                If Not lMax = 0 Then _
                    e.Graphics.DrawLine(ObjMax, x, c0, x, c0 - lMax)
                ObjMax.Dispose()
                objBrush.Dispose()
            End If

            ' Drawn after the primary wave, on top of it, in colours with the configured alpha so
            ' both stay visible.
            If Not moSecondaryWave Is Nothing Then
                Dim fMax2 As Single _
                    = moSecondaryWave(CInt((moSecondaryWave.Size - 1) * x / (width - 1)))

                Dim lMax2 As Integer = CInt(c0 * fMax2)

                Dim objBrush2 As Brush _
                    = ImageHelper.CreateWaveBrush(New Rectangle(x,
                                                                c0 - Math.Abs(lMax2) - 1, 1, 2 * Math.Abs(lMax2) + 2),
                                                  WaveColor2,
                                                  WaveColor2Light)
                Dim ObjMax2 As Pen = New Pen(objBrush2)

                If Not lMax2 = 0 Then _
                    e.Graphics.DrawLine(ObjMax2, x, c0, x, c0 - lMax2)
                ObjMax2.Dispose()
                objBrush2.Dispose()
            End If
        Next

        Using CenterPen As New Pen(My.Settings.WaveCenterLine)
            e.Graphics.DrawLine(CenterPen, e.ClipRectangle.X, c0, e.ClipRectangle.Right, c0)
        End Using
    End Sub
#End Region

#Region "Zoom Controls"
    Private Sub WaveDisplay_ClientSizeChanged(sender As Object, e As System.EventArgs) Handles Me.ClientSizeChanged
        'Take setting of Zoom factor into account.
        picWave.Width = Me.ClientRectangle.Width * miZoomFactor \ 100

        ' At 100 percent or less the scrollbar is hidden and reset to 0, so ValueChanged moves the
        ' picture box back to Left = 0.
        If Not miZoomFactor > 100 Then
            picWave.Height = Me.ClientRectangle.Height
            HScroll.Value = 0
            HScroll.Visible = False
        Else
            'Height must be taken from this object because of 'autoscroll'.
            picWave.Height = Me.ClientRectangle.Height - HScroll.Height
            ' In the 600-on-400 example the scrollbar runs 0 to 200 with a page of 400.
            HScroll.Maximum = (picWave.Width - Me.ClientRectangle.Width)
            HScroll.LargeChange = Me.ClientRectangle.Width

            ' Keeps the current scroll position; setting Value fires ValueChanged, which writes
            ' the same Left back.
            HScroll.Value = (0 - picWave.Left)

            HScroll.Anchor = AnchorStyles.None
            HScroll.Left = 0
            HScroll.Top = Me.ClientRectangle.Height - HScroll.Height
            HScroll.Width = Me.ClientRectangle.Width
            HScroll.Visible = True
        End If

        picWave.Refresh()
    End Sub

    Private Sub WaveDisplay_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Runs the layout once through the ZoomFactor setter, which also raises ZoomFactorChanged.
        ZoomFactor = 100
    End Sub

    Private Sub btnZoomOut_Click(sender As System.Object, e As System.EventArgs)
        ' Steps zoom down by 50 percentage points; the new value then goes through the full layout
        ' pass.
        ZoomFactor = ZoomFactor - 50
    End Sub

    Private Sub btnZoomIn_Click(sender As System.Object, e As System.EventArgs)
        ' Steps zoom up by 50 percentage points, so a 100-percent view becomes 150.
        ZoomFactor = ZoomFactor + 50
    End Sub
#End Region

#Region "Wave"
    Private Sub moWave_CalculationComplete(Sender As WaveAbstract, e As EventArgs) _
        Handles moWave.CalculationComplete
        ' The whole picture is repainted because new data can change every column.
        picWave.Refresh()
    End Sub

    Private Sub moSecondaryWave_CalculationComplete(Sender As WaveAbstract, e As EventArgs) _
        Handles moSecondaryWave.CalculationComplete
        ' Repainted in full as well, because the secondary wave overlays every column.
        picWave.Refresh()
    End Sub

    Private Sub moSelectionWave_CalculationComplete(Sender As WaveAbstract, e As EventArgs) _
        Handles moSelectionWave.CalculationComplete
        ' Repainted in full as well, since selection columns read this wave directly.
        picWave.Refresh()
    End Sub
#End Region
#End Region

#Region "Scroll"
    Private Sub HScroll_ValueChanged(sender As Object, e As EventArgs) Handles HScroll.ValueChanged
        'Left should be negative.
        picWave.Left = (0 - HScroll.Value)
    End Sub
#End Region

End Class
