''' <summary>
''' Base for mouse-driven wave editing tools. Initialize binds a display, a wave and its history. A
''' left press copies the wave into an edit wave built at the display's width, shows it as the
''' selection wave and calls ToolStart. Each move while active clamps X, widens the selection and
''' calls ToolAddPoint, which writes through SetSample, and release calls ToolEnd. ApplyChanges
''' writes the edited columns back into the wave and records one history action per stroke.
''' </summary>
Public MustInherit Class WaveFormToolAbstract
    Private WithEvents mpDisplay As WaveDisplay
    Private moWave As WaveSample
    Private moEditWave As WaveSample
    Private moHistory As WaveEditHistory
    Public MustOverride ReadOnly Property Name() As String
    Protected Friend MustOverride Sub ToolStart(ByVal Location As System.Drawing.Point)
    Protected Friend MustOverride Sub ToolEnd(ByVal Location As System.Drawing.Point)
    Protected Friend MustOverride Sub ToolAddPoint(ByVal Location As System.Drawing.Point)

    ''' <summary>
    ''' Pixel height and half-height of the display's client area, refreshed by InitDraw on each
    ''' resize so YtoSample follows the current size.
    ''' </summary>
    Private miCenter As Integer
    Private miHeight As Integer

    ''' <summary>
    ''' Min and max are the outermost columns touched this stroke and bound the selection; last X
    ''' and Y are where the previous move left off.
    ''' </summary>
    Private miMinEditX, miMaxEditX, miLastEditX, miLastEditY As Integer

    ''' <summary>
    ''' Reset on each press so ApplyChanges records a stroke in history once, however often it is
    ''' called.
    ''' </summary>
    Private mbActionRecorded As Boolean = False
    Private mbToolActive As Boolean = False

    Public Sub Initialize(ByVal Display As WaveDisplay, ByVal Wave As WaveSample, ByVal History As WaveEditHistory)
        mpDisplay = Display
        moWave = Wave
        moHistory = History
        InitDraw()
    End Sub

    ''' <summary>
    ''' Assigning Nothing to the WithEvents display also unhooks its mouse and resize handlers, so
    ''' the tool stops reacting until Initialize runs again.
    ''' </summary>
    Public Sub StopTool()
        mpDisplay.SelectionWave = Nothing
        mpDisplay = Nothing
        moWave = Nothing
        moEditWave = Nothing
        moHistory = Nothing
    End Sub

    Protected Friend ReadOnly Property Height() As Integer
        Get
            Return miHeight
        End Get
    End Property

    Protected Friend ReadOnly Property Width() As Integer
        Get
            Return mpDisplay.WaveWidth
        End Get
    End Property

    Protected Friend ReadOnly Property Center() As Integer
        Get
            Return miCenter
        End Get
    End Property

    Protected Friend ReadOnly Property LastEditX() As Integer
        Get
            Return miLastEditX
        End Get
    End Property

    Protected Friend ReadOnly Property LastEditY() As Integer
        Get
            Return miLastEditY
        End Get
    End Property

    Protected Friend ReadOnly Property EditWave() As WaveSample
        Get
            Return moEditWave
        End Get
    End Property

    Protected Friend Function YtoSample(y As Integer) As Single
        ' Top maps to 1, middle to 0 and bottom to -1, then clamped: with height 200, y = 50 gives
        ' 0.5 and y = -20 gives 1.2, cut to 1.
        Dim sample As Single = CSng((0.5 - y / Me.miHeight) * 2)
        If sample > 1 Then
            sample = 1
        ElseIf sample < -1 Then
            sample = -1
        End If
        Return sample
    End Function

    Protected Friend Sub SetSample(x As Integer, sample As Single)
        ' Only the edit copy changes here; the real wave stays as it was until ApplyChanges.
        moEditWave.SetSampleAt(x, sample)
        DrawSample(x, sample)
    End Sub

    Protected Friend Sub ApplyChanges(ByVal FullLength As Boolean)
        If FullLength Then
            moWave.SetSource(moEditWave.Samples)
        Else
            ' Selection columns become sample indices: with width 501, SelStart 100 is position
            ' 0.2, and for a wave of 1001 samples giStart becomes 200.
            Dim gfPos1 As Single = CSng(mpDisplay.SelStart / (mpDisplay.WaveWidth - 1))
            Dim gfPos2 As Single = CSng(mpDisplay.SelectionEnd / (mpDisplay.WaveWidth - 1))

            Dim giStart As Integer = CInt(gfPos1 * (moWave.Size - 1))
            Dim giEnd As Integer = CInt(gfPos2 * (moWave.Size - 1))
            If giStart < 0 Then
                giStart = 0
            End If
            If giEnd > moWave.Size - 1 Then
                giEnd = moWave.Size - 1
            End If

            ' Samples outside giStart to giEnd keep their current values.
            Dim afData() As Single = moWave.Samples
            For lFixed As Integer = giStart To giEnd
                ' Reads the edit wave at the column that shows this sample, as a relative position
                ' of the column-sized copy, so the last sample reads the last column.
                Dim sample As Single = moEditWave(CSng(lFixed / (moWave.Size - 1) * (mpDisplay.WaveWidth - 1) / mpDisplay.WaveWidth))
                If sample < -1 Then
                    sample = -1
                ElseIf sample > 1 Then
                    sample = 1
                End If
                afData(lFixed) = sample
            Next

            moWave.SetSource(afData)
        End If

        If Not mbActionRecorded Then
            moHistory.RecordAction(Name)
        End If
        ' Removes the edit overlay from the display once its values are in the real wave.
        mpDisplay.SelectionWave = Nothing
        mbActionRecorded = True
    End Sub

    Protected Friend Sub ApplyChanges()
        ApplyChanges(False)
    End Sub

    ''' <summary>
    ''' The value is not passed on; the display is only told to redraw one column at x.
    ''' </summary>
    Protected Friend Sub DrawSample(x As Integer, sample As Single)
        mpDisplay.UpdateWave(x, 1)
    End Sub

    Protected Friend Sub DrawSample(xStart As Integer, samples As Single())
        mpDisplay.UpdateWave(xStart, samples.Length)
    End Sub

    Private Sub InitDraw()
        miHeight = mpDisplay.ClientRectangle.Height
        miCenter = mpDisplay.ClientRectangle.Height \ 2
    End Sub

    Private Sub mpDisplay_ClientSizeChanged(sender As Object, e As EventArgs) Handles mpDisplay.ClientSizeChanged
        InitDraw()
    End Sub

    Private Sub mpDisplay_MouseDown(sender As Object, e As MouseEventArgs) Handles mpDisplay.WaveMouseDown
        If e.Button = MouseButtons.Left Then
            ' Draw Point and Start Line
            mbActionRecorded = False
            moEditWave = New WaveSample(Name, moWave.Samples(), mpDisplay.WaveWidth)
            mpDisplay.SelectionWave = moEditWave
            ' A stroke starts as a one-column selection at the pressed column, which also serves
            ' as the first previous point for ToolAddPoint.
            miMinEditX = e.X
            miMaxEditX = e.X
            miLastEditX = e.X
            miLastEditY = e.Y
            mpDisplay.SelStart = e.X
            mpDisplay.SelectionEnd = e.X
            mbToolActive = True
            ToolStart(e.Location)
        End If
    End Sub

    Private Sub mpDisplay_MouseMove(sender As Object, e As MouseEventArgs) Handles mpDisplay.WaveMouseMove
        If Me.mbToolActive Then
            Dim EditX As Integer = e.X
            If EditX < 0 Then
                EditX = 0
            ElseIf EditX > mpDisplay.WaveWidth - 1 Then
                EditX = mpDisplay.WaveWidth - 1
            Else
                ' Y is stored before ToolAddPoint runs and only while X is inside the display;
                ' past either edge the last in-range Y is kept.
                miLastEditY = e.Y
            End If

            If EditX < miMinEditX Then
                miMinEditX = EditX
                If miMinEditX < 0 Then
                    miMinEditX = 0
                End If
                mpDisplay.SelStart = miMinEditX
            ElseIf EditX > miMaxEditX Then
                miMaxEditX = EditX
                If miMaxEditX > mpDisplay.WaveWidth - 1 Then
                    miMaxEditX = mpDisplay.WaveWidth - 1
                End If
                mpDisplay.SelectionEnd = miMaxEditX
            End If

            ToolAddPoint(New Point(EditX, e.Y))

            ' Updated after ToolAddPoint so the tool still sees the previous column as LastEditX.
            miLastEditX = EditX
        End If
    End Sub

    Private Sub mpDisplay_MouseUp(sender As Object, e As MouseEventArgs) Handles mpDisplay.WaveMouseUp
        If mbToolActive Then
            ' Cleared before ToolEnd so later moves and releases are ignored until the next left
            ' press.
            mbToolActive = False
            ToolEnd(e.Location)
        End If
    End Sub

End Class
