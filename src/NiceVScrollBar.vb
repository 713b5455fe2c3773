''' <summary>
''' Builds a vertical scroll bar from three child buttons: up at the top, down at the bottom, and a
''' slider in the track between them. Value stays within Minimum and Maximum. Any change of range,
''' value, LargeChange or size calls ArrangeSlider to reposition the slider. Dragging the slider or
''' clicking the track works the other way, turning a pixel position into a value. Holding an arrow
''' button steps by SmallChange, and a timer repeats the step faster the longer it is held.
''' </summary>
Public Class NiceVScrollBar
    Inherits NiceControl

    Event ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)


    ''' <summary>
    ''' Always reads as empty; assignments are ignored.
    ''' </summary>
    Public Shadows Property Text() As String
        Get
            Return ""
        End Get
        Set(ByVal value As String)

        End Set
    End Property


    ''' <summary>
    ''' One button wide and tall enough for both arrow buttons plus one pixel of track.
    ''' </summary>
    Public Shadows ReadOnly Property MinimumSize() As Size
        Get
            Return New Size(SymbolButtonSize.Width, _
                            mBtnDown.Height + mBtnUp.Height + 1)
        End Get
    End Property


    Private mMinimum As Integer = 0
    Public Property Minimum() As Integer
        Get
            Return mMinimum
        End Get
        Set(ByVal value As Integer)
            ' Minimum must stay strictly below Maximum. Values equal to or above Maximum are
            ' ignored. A Value below the new Minimum is raised to it through its setter.
            If Not value = mMinimum And value < mMaximum Then
                mMinimum = value
                ArrangeSlider()
                If Me.Value < mMinimum Then Me.Value = mMinimum
            End If
        End Set
    End Property

    Private mMaximum As Integer = 100
    Public Property Maximum() As Integer
        Get
            Return mMaximum
        End Get
        Set(ByVal newMaximum As Integer)
            If Not newMaximum = mMaximum Then
                ' Unlike Minimum, a Maximum equal to Minimum is accepted, and ArrangeSlider then
                ' fills the whole track with the slider.
                If newMaximum < mMinimum Then newMaximum = Minimum
                mMaximum = newMaximum
                ArrangeSlider()
                If Value > mMaximum Then Value = mMaximum
            End If
        End Set
    End Property

    Private mValue As Integer = 0
    Public Property Value() As Integer
        Get
            Return mValue
        End Get
        Set(ByVal value As Integer)
            If value > Maximum Then
                value = Maximum
            ElseIf value < Minimum Then
                value = Minimum
            End If
            ' ValueChanged fires only when the clamped value really differs.
            If Not value = mValue Then
                mValue = value
                ArrangeSlider()
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Private mLargeChange As Integer = 25
    Public Property LargeChange() As Integer
        Get
            Return mLargeChange
        End Get
        Set(ByVal value As Integer)
            ' LargeChange sets the slider's share of the track, so only positive values are taken.
            If value > 0 And Not value = mLargeChange Then
                mLargeChange = value
                ArrangeSlider()
            End If
        End Set
    End Property

    Private mSmallChange As Integer = 1
    Public Property SmallChange() As Integer
        Get
            Return mSmallChange
        End Get
        Set(ByVal value As Integer)
            ' SmallChange drives only the arrow-button steps, so the slider needs no rearranging.
            If value > 0 And Not value = mSmallChange Then
                mSmallChange = value
            End If
        End Set
    End Property


    Public Sub New()
        MyBase.New(ControlType.Control, True)

        Width = SymbolButtonSize.Width

        mBtnUp = CreateSymbolButton("5")
        mBtnUp.Top = 0
        mBtnUp.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        ' The Tag holds the step direction, -1 for up and 1 for down, which is multiplied by
        ' SmallChange on press.
        mBtnUp.Tag = -1
        Controls.Add(mBtnUp)

        mBtnDown = CreateSymbolButton("6")
        mBtnDown.TabStop = False
        mBtnDown.Top = ClientRectangle.Height - mBtnDown.Height
        mBtnDown.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        mBtnDown.Tag = 1
        Controls.Add(mBtnDown)

        mBtnSlider = CreateSymbolButton("")
        mBtnSlider.TabStop = False
        mBtnSlider.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        Controls.Add(mBtnSlider)

        ArrangeSlider()

        mTmrStep = New Timer()
        ' Each button press sets the interval to 250, so this value is replaced before the first
        ' tick.
        mTmrStep.Interval = 125

    End Sub

    Private ReadOnly Property ScrollTop() As Integer
        Get
            Return mBtnUp.Height
        End Get
    End Property

    Private ReadOnly Property ScrollHeight() As Integer
        Get
            If mBtnDown Is Nothing Or mBtnUp Is Nothing Then Return 0
            Return ClientRectangle.Height - mBtnDown.Height - mBtnUp.Height
        End Get
    End Property

    Private Sub ArrangeSlider()

        ' Size changes can run this before the buttons exist, so it does nothing until all three
        ' are created.
        If mBtnDown Is Nothing Or mBtnUp Is Nothing Or mBtnSlider Is Nothing Then Return
        If Width <> SymbolButtonSize.Width Then Width = SymbolButtonSize.Width
        mBtnDown.Top = ClientRectangle.Height - mBtnDown.Height

        If mMaximum = mMinimum Then
            mBtnSlider.Height = ScrollHeight
            mBtnSlider.Top = ScrollTop
            Return
        End If

        ' Example: Minimum 0, Maximum 100, LargeChange 25 gives 25/125 = 0.2; a 200-pixel track
        ' gives a 40-pixel slider, and Value 50 puts it 80 pixels below ScrollTop (half of the 160
        ' free pixels).
        Dim proportion As Double = mLargeChange / (mLargeChange + mMaximum - mMinimum)

        mBtnSlider.Height = CInt(ScrollHeight * proportion)
        mBtnSlider.Top = ScrollTop + CInt((ScrollHeight - mBtnSlider.Height) * ((mValue - mMinimum) / (mMaximum - mMinimum)))

    End Sub

    ''' <summary>
    ''' Clamps Y to the track and maps the slider's top back to a value. With a 17-pixel up button
    ''' and 160 free pixels, top 97 gives (97-17)/160 = 0.5, so Value 50 for 0..100.
    ''' </summary>
    Private Sub SliderValue(ByVal Y As Integer)
        If Y < mBtnUp.Height Then
            Y = mBtnUp.Height
        ElseIf Y + mBtnSlider.Height > mBtnDown.Top Then
            Y = mBtnDown.Top - mBtnSlider.Height
        End If
        If Not Y = mBtnSlider.Top Then
            mBtnSlider.Top = Y
            Application.DoEvents()
            ' Writes the field instead of Value, so ArrangeSlider does not run and the slider
            ' keeps the exact pixel position.
            mValue = CInt(mMinimum + (mMaximum - mMinimum) * ((mBtnSlider.Top - mBtnUp.Height) / (ClientRectangle.Height - mBtnDown.Height - mBtnUp.Height - mBtnSlider.Height)))
            If mValue < mMinimum Then
                mValue = mMinimum
            ElseIf mValue > mMaximum Then
                mValue = mMaximum
            End If
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End If
    End Sub


    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            ' Clicks on the track itself, not the child buttons, centre the slider on the click
            ' point.
            SliderValue(e.Y - mBtnSlider.Height \ 2)
        End If
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnClientSizeChanged(ByVal e As System.EventArgs)
        ArrangeSlider()
        MyBase.OnClientSizeChanged(e)
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        If Visible Then ArrangeSlider()
        MyBase.OnVisibleChanged(e)
    End Sub

    Private Sub NiceVScrollBar_DefaultPaint(ByVal sender As Object, ByVal e As JALVANO.NiceControl.DefaultPaintEventArgs) Handles Me.DefaultPaint
        ' Gives the track between the buttons as the content area, at least one pixel high.
        Dim r As New Rectangle(0, mBtnUp.Height, ClientRectangle.Width, 1)
        If ClientRectangle.Height > mBtnDown.Height + mBtnUp.Height Then
            r.Height = ClientRectangle.Height - mBtnUp.Height - mBtnDown.Height
        End If
        e.ContentRectangle = r
    End Sub


    ''' <summary>
    ''' Where the slider was grabbed, relative to its own top, so dragging keeps that point under
    ''' the cursor.
    ''' </summary>
    Private mMouseDownY As Integer

    Private Sub mBtnSlider_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mBtnSlider.MouseDown
        If e.Button = MouseButtons.Left Then mMouseDownY = e.Y
    End Sub

    Private mTimerStep As Integer

    Private Sub mBtnUpDown_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
            Handles mBtnUp.MouseDown, mBtnDown.MouseDown
        ' One step is applied at once; the timer repeats it while the button is held.
        mTimerStep = mSmallChange * CInt(DirectCast(sender, Control).Tag)
        Value += mTimerStep
        mTmrStep.Interval = 250
        mTmrStep.Start()
    End Sub

    Private Sub mBtnUpDown_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
            Handles mBtnUp.MouseUp, mBtnDown.MouseUp
        mTmrStep.Stop()
        MyBase.OnMouseUp(e)
    End Sub

    Private Sub mBtnSlider_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mBtnSlider.MouseMove
        If e.Button = MouseButtons.Left Then SliderValue(e.Y - mMouseDownY + mBtnSlider.Top)
    End Sub

    Private Sub mTmrStep_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mTmrStep.Tick
        ' The interval halves on each tick while above 10 (250, 125, 62, 31, 15, 7), restarting
        ' the timer to apply it. After that the step doubles until its size reaches 10 (1, 2, 4,
        ' 8, 16). Every tick also applies the step.
        If mTmrStep.Interval > 10 Then
            With mTmrStep
                .Interval \= 2
                .Stop()
                .Start()
            End With
        ElseIf Math.Abs(mTimerStep) < 10 Then
            mTimerStep *= 2
        End If
        Value += mTimerStep
    End Sub

End Class
