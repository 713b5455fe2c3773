''' <summary>
''' A user control that shows a WaveAbstract with an optional secondary wave, and offers drawing
''' tools, one-shot waveform functions, undo/redo and zoom. Assigning Wave resets the tool to the
''' arrow. It enables editing only for a WaveSample, which also creates a fresh WaveEditHistory,
''' then re-lays out the control and resets zoom to 100%. Wave change events and resizes all go
''' through PlotWave, which only enables tmrRedraw. The selected draw or erase tool gets the
''' display, the wave and the shared history. The Undo/Redo buttons follow the history's
''' StateChanged event.
''' </summary>
Public Class WaveFormEdit
    Implements IWaveEditControl

    Public Event WaveChanged As IWaveEditControl.WaveChangedEventHandler Implements IWaveEditControl.WaveChanged
    Private WithEvents moWave As WaveAbstract
    Private WithEvents moSecondaryWave As WaveAbstract
    ''' <summary>
    ''' Nothing whenever the current wave cannot be edited; it is replaced on every Wave assignment,
    ''' so undo never reaches back into a previous wave.
    ''' </summary>
    Private WithEvents moUndoHistory As WaveEditHistory
    Private moActiveTool As WaveFormToolAbstract
    Private miZoomLevel As Integer = 100

    Public Function CanDisplay(ByVal Wave As WaveAbstract) As Boolean Implements IWaveEditControl.CanDisplay
        Return True
    End Function
    Public Function CanEdit(ByVal Wave As WaveAbstract) As Boolean Implements IWaveEditControl.CanEdit
        Return TypeOf Wave Is WaveSample
    End Function

    Public ReadOnly Property CanHaveSecondaryWave As Boolean Implements IWaveEditControl.CanHaveSecondaryWave
        Get
            Return True
        End Get
    End Property
    Public Property SecondaryWave As WaveAbstract Implements IWaveEditControl.SecondaryWave
        Get
            Return moSecondaryWave
        End Get
        Set(ByVal value As WaveAbstract)
            moSecondaryWave = value
            Me.WaveDisplay.SecondaryWave = value
            PlotWave()
        End Set
    End Property
    Public Property Wave As WaveAbstract Implements IWaveEditControl.Wave
        Get
            Return moWave
        End Get
        Set(ByVal value As WaveAbstract)
            ' Back to the arrow, so no tool keeps editing the previous wave.
            rbArrow.Checked = True
            moWave = value
            ' Must run after moWave is set, because EnableEdit builds the new history from moWave.
            EnableEdit(CanEdit(moWave))

            Me.WaveDisplay.Wave = moWave
            ' Calls the resize handler directly to redo the layout and queue a redraw for the new
            ' wave.
            WaveFormView_SizeChanged(Me, EventArgs.Empty)
            SetZoomLevel(100)
        End Set
    End Property

    Private Sub PlotWave()
        ' Only switches the redraw timer on; the drawing itself happens elsewhere, so several
        ' change events in a row just leave the timer enabled.
        tmrRedraw.Enabled = True
    End Sub

    Private Sub EnableEdit(ByVal Enabled As Boolean)
        rbArrow.Enabled = Enabled
        rbDraw.Enabled = Enabled
        rbErase.Enabled = Enabled
        btnAdjustStart.Enabled = Enabled
        btnNormalize.Enabled = Enabled
        btnReduceQuality.Enabled = Enabled
        ' Undo and Redo start disabled even when editing is enabled; only the history's
        ' StateChanged event turns them back on.
        btnRedo.Enabled = False
        btnUndo.Enabled = False

        If Enabled Then moUndoHistory = New WaveEditHistory(moWave) Else moUndoHistory = Nothing
    End Sub

    Private Sub WaveFormView_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged, MyBase.FontChanged
        ' Re-entrancy guard: raising Me.Height below raises SizeChanged again, and the static flag
        ' makes that nested call return at once.
        Static Dim IsResizing As Boolean
        If IsResizing Then Exit Sub
        IsResizing = True

        If Me.Height < 200 Then Me.Height = 200

        pnlEditTools.Top = 0
        Me.WaveDisplay.Top = pnlEditTools.Height
        ' The display fills the space between the tool panel and the bottom padding; for example,
        ' a client height of 300 with a 40-pixel panel leaves 260 minus PaddingBottom.
        Me.WaveDisplay.Height = Me.ClientRectangle.Height - WaveEditMetrics.PaddingBottom - pnlEditTools.Height
        Me.WaveDisplay.Width = Me.ClientRectangle.Width

        pnlEditTools.Width = Me.ClientRectangle.Width

        PlotWave()
        IsResizing = False
    End Sub

    Private Sub moWave_CalculationComplete(ByVal Sender As WaveAbstract, ByVal e As System.EventArgs) Handles moWave.CalculationComplete,
        moSecondaryWave.CalculationComplete
        PlotWave()
    End Sub

    Private Sub rb_CheckedChanged(sender As Object, e As EventArgs) Handles rbArrow.CheckedChanged, rbDraw.CheckedChanged, rbErase.CheckedChanged
        Dim rb As NiceButton = sender
        ' Unchecking the old button also raises CheckedChanged, so only the newly checked button's
        ' event does the work, and the old tool is stopped once.
        If rb.Checked = False Then Exit Sub

        If Not moActiveTool Is Nothing Then
            moActiveTool.StopTool()
            moActiveTool = Nothing
        End If

        If rbArrow.Checked Then
            Me.WaveDisplay.Cursor = Cursors.Default
            moActiveTool = Nothing
        ElseIf rbDraw.Checked Then
            Me.WaveDisplay.Cursor = CursorHelper.CreateCursor(rbDraw.Image, 32, 32, 1, 30)
            moActiveTool = New WaveEditDraw
        ElseIf rbErase.Checked Then
            Me.WaveDisplay.Cursor = CursorHelper.CreateCursor(rbErase.Image, 32, 32, 15, 28)
            moActiveTool = New WaveEditDelete
        End If

        ' The arrow leaves no active tool; the draw and erase tools share moUndoHistory, so their
        ' edits appear in the same undo list.
        If Not moActiveTool Is Nothing Then moActiveTool.Initialize(Me.WaveDisplay, moWave, moUndoHistory)
    End Sub

    Private Sub moWave_ItemChanged(ByVal sender As IGroupItem, ByVal e As System.EventArgs) Handles moWave.ItemChanged
        PlotWave()
    End Sub

    Private Sub moUndoHistory_StateChanged(ByVal sender As WaveEditHistory, ByVal e As WaveEditHistory.StateChangedEventArgs) Handles moUndoHistory.StateChanged
        ' The buttons and tooltips are only updated when the control sits on a ToolTipForm.
        If TypeOf Me.FindForm() Is ToolTipForm Then
            With CType(Me.FindForm(), ToolTipForm)
                If e.UndoCount > 0 Then
                    btnUndo.Enabled = True
                    .ToolTip.SetToolTip(btnUndo, "Undo " & moUndoHistory.NextUndoAction.Name)
                Else
                    btnUndo.Enabled = False
                    .ToolTip.SetToolTip(btnUndo, "Undo")
                End If

                If e.RedoCount > 0 Then
                    btnRedo.Enabled = True
                    .ToolTip.SetToolTip(btnRedo, "Redo " & moUndoHistory.NextRedoAction.Name)
                Else
                    btnRedo.Enabled = False
                    .ToolTip.SetToolTip(btnRedo, "Redo")
                End If
            End With
        End If
    End Sub

    Private Sub btnRedo_Click(sender As Object, e As EventArgs) Handles btnRedo.Click
        ' Only reachable while editing is enabled, because EnableEdit disables both buttons and
        ' clears the history for waves that cannot be edited.
        moUndoHistory.Redo()
    End Sub

    Private Sub btnUndo_Click(sender As Object, e As EventArgs) Handles btnUndo.Click
        moUndoHistory.Undo()
    End Sub

    Private Sub btnAdjustStart_Click(sender As Object, e As EventArgs) Handles btnAdjustStart.Click
        ' An undo step is recorded only when the function reports that it changed the wave; the
        ' same pattern holds for Normalize and ReduceQuality.
        If WaveFormFunctions.AdjustStart(moWave) Then moUndoHistory.RecordAction("Adjust Waveform Start")
    End Sub

    Private Sub btnNormalize_Click(sender As Object, e As EventArgs) Handles btnNormalize.Click
        If WaveFormFunctions.Normalize(moWave) Then moUndoHistory.RecordAction("Normalize Waveform")
    End Sub

    Private Sub btnReduceQuality_Click(sender As Object, e As EventArgs) Handles btnReduceQuality.Click
        If WaveFormFunctions.ReduceQuality(moWave) Then moUndoHistory.RecordAction("Reduce Waveform Quality")
    End Sub

    Private Sub SetZoomLevel(ByVal Level As Integer)
        ' Zoom is clamped to 100–800; for example, Zoom In at 800 asks for 850, gets 800, and the
        ' button stays disabled.
        If Level < 100 Then Level = 100
        If Level > 800 Then Level = 800
        btnZoomOut.Enabled = Level > 100
        btnZoomIn.Enabled = Level < 800
        Me.WaveDisplay.ZoomFactor = Level
        ' The label reads the value back from the display rather than from Level.
        lblZoomLevel.Text = Me.WaveDisplay.ZoomFactor & "%"
    End Sub

    Private Sub btnZoomIn_Click(sender As Object, e As EventArgs) Handles btnZoomIn.Click
        ' Steps of 50 take 14 clicks to go from 100 to 800.
        SetZoomLevel(Me.WaveDisplay.ZoomFactor + 50)
    End Sub

    Private Sub btnZoomOut_Click(sender As Object, e As EventArgs) Handles btnZoomOut.Click
        SetZoomLevel(Me.WaveDisplay.ZoomFactor - 50)
    End Sub
End Class
