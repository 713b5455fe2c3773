''' <summary>
''' Horizontal scrollbar built from three child buttons: left and right step buttons, and a slider
''' whose width and position are worked out from Minimum, Maximum, LargeChange and Value. Property
''' setters clamp their input and call ArrangeSlider to lay the slider out again, which also happens
''' on resize and when the control is shown. Dragging the slider or clicking the track moves it in
''' pixels, and SliderValue converts that position back into a value. Holding a step button starts a
''' timer that repeats the step faster and faster. Both the Value setter and SliderValue raise
''' ValueChanged.
''' </summary>
Public Class NiceHScrollbar
    Inherits NiceControl

    Private WithEvents mBtnLeft As NiceButton
    Private WithEvents mBtnRight As NiceButton
    Private WithEvents mBtnSlider As NiceButton
    Private WithEvents mTmrStep As Timer

    Public Event ValueChanged(sender As Object, e As EventArgs)

    Private mMinimum As Integer
    Private mMaximum As Integer
    Private mLargeChange As Integer
    Private mSmallChange As Integer
    Private mValue As Integer

    Private mMouseDownX As Integer
    Private mTimerStep As Integer

#Region "Hide"

    ''' <summary>
    ''' Always reads as empty; assignments are ignored.
    ''' </summary>
    Public Shadows Property Text As String
        Get
            Return ""
        End Get
        Set(value As String)
        End Set
    End Property

    ''' <summary>
    ''' Narrowest width that fits both step buttons plus one pixel of track.
    ''' </summary>
    Public Overloads ReadOnly Property MinimumSize As Size
        Get
            Return New Size(mBtnLeft.Width + mBtnRight.Width + 1, SymbolButtonSize.Height)
        End Get
    End Property

#End Region

    Public Property Minimum As Integer
        Get
            Return mMinimum
        End Get
        Set(value As Integer)
            ' Values equal to or above Maximum are silently dropped, and Value is not re-clamped
            ' here.
            If value <> mMinimum And value < mMaximum Then
                mMinimum = value
                ArrangeSlider()
            End If
        End Set
    End Property

    Public Property Maximum As Integer
        Get
            Return mMaximum
        End Get
        Set(value As Integer)
            If value <> mMaximum Then
                ' A Maximum below Minimum collapses to Minimum, leaving an empty range, so
                ' ArrangeSlider stretches the slider over the whole track.
                If value < mMinimum Then
                    value = Minimum
                End If
                mMaximum = value
                ArrangeSlider()
                ' Goes through the Value setter so that layout and ValueChanged follow the clamp.
                If Me.Value > mMaximum Then
                    Me.Value = mMaximum
                End If
            End If
        End Set
    End Property

    Public Property Value As Integer
        Get
            Return mValue
        End Get
        Set(value As Integer)
            ' Clamps first, so setting 150 with Maximum 100 stores 100; the event fires only if
            ' the clamped value differs from the old one.
            If value > Maximum Then
                value = Maximum
            ElseIf value < Minimum Then
                value = Minimum
            End If

            If value <> mValue Then
                mValue = value
                ArrangeSlider()
                RaiseEvent ValueChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property LargeChange As Integer
        Get
            Return mLargeChange
        End Get
        Set(value As Integer)
            ' Zero and negative values are rejected; LargeChange sets the slider width, hence the
            ' relayout.
            If value > 0 And value <> mLargeChange Then
                mLargeChange = value
                ArrangeSlider()
            End If
        End Set
    End Property

    Public Property SmallChange As Integer
        Get
            Return mSmallChange
        End Get
        Set(value As Integer)
            ' Only the step buttons use this, so no relayout is needed.
            If value > 0 And value <> mSmallChange Then
                mSmallChange = value
            End If
        End Set
    End Property

    Public Sub New()
        MyBase.New(ControlType.Control, True)

        mMinimum = 0
        mMaximum = 100
        mLargeChange = 25
        mSmallChange = 1
        mValue = 0
        Height = SymbolButtonSize.Height

        mBtnLeft = CreateSymbolButton("3")
        mBtnLeft.Top = 0
        mBtnLeft.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Bottom
        ' Direction sign, multiplied by SmallChange when the button is pressed.
        mBtnLeft.Tag = -1
        Controls.Add(mBtnLeft)

        mBtnRight = CreateSymbolButton("4")
        mBtnRight.TabStop = False
        mBtnRight.Top = ClientRectangle.Height - mBtnRight.Height
        mBtnRight.Anchor = AnchorStyles.Right Or AnchorStyles.Top Or AnchorStyles.Bottom
        mBtnRight.Tag = 1
        Controls.Add(mBtnRight)

        mBtnSlider = CreateSymbolButton("")
        mBtnSlider.TabStop = False
        mBtnSlider.Anchor = AnchorStyles.Left Or AnchorStyles.Right
        Controls.Add(mBtnSlider)

        ' ArrangeSlider does nothing until all three buttons exist, so this call performs the
        ' first real layout.
        ArrangeSlider()

        ' The interval is reset to 250 on every button press.
        mTmrStep = New Timer With {.Interval = 125}

    End Sub

    Private ReadOnly Property ScrollLeft As Integer
        Get
            Return mBtnLeft.Width
        End Get
    End Property

    Private ReadOnly Property ScrollWidth As Integer
        Get
            ' Can be read before the buttons are created.
            If mBtnRight Is Nothing Or mBtnLeft Is Nothing Then
                Return 0
            Else
                Return ClientRectangle.Width - mBtnRight.Width - mBtnLeft.Width
            End If
        End Get
    End Property

    Private Sub ArrangeSlider()
        If Not (mBtnRight Is Nothing Or mBtnLeft Is Nothing Or mBtnSlider Is Nothing) Then
            If Height <> SymbolButtonSize.Height Then Height = SymbolButtonSize.Height

            mBtnRight.Size = SymbolButtonSize
            mBtnSlider.Size = SymbolButtonSize
            mBtnLeft.Size = SymbolButtonSize

            mBtnRight.Left = ClientRectangle.Width - mBtnRight.Width

            ' An empty range would divide by zero below.
            If mMaximum = mMinimum Then
                mBtnSlider.Width = ScrollWidth
                mBtnSlider.Left = ScrollLeft
            Else
                ' Example: LargeChange 25 and range 0–100 give 25/125 = 0.2. A 200-pixel track
                ' then gets a 40-pixel slider, and Value 50 puts it 160 × 0.5 = 80 pixels into the
                ' track.
                Dim proportion As Double = mLargeChange / (mLargeChange + mMaximum - mMinimum)
                mBtnSlider.Width = ScrollWidth * proportion
                mBtnSlider.Left = ScrollLeft + (ScrollWidth - mBtnSlider.Width) * ((mValue - mMinimum) / (mMaximum - mMinimum))
            End If
        End If
    End Sub

    Private Sub SliderValue(X As Integer)
        ' Keeps the slider between the two step buttons.
        If X < mBtnLeft.Width Then
            X = mBtnLeft.Width
        ElseIf X + mBtnSlider.Width > mBtnRight.Left Then
            X = mBtnRight.Left - mBtnSlider.Width
        End If

        If X <> mBtnSlider.Left Then
            mBtnSlider.Left = X
            ' Lets the slider repaint at its new place before the value and the event are
            ' processed.
            Application.DoEvents()

            ' Inverse of ArrangeSlider's mapping: offset over free track pixels, scaled to the
            ' range. For example, 80 of 160 free pixels with range 0–100 gives 50.
            mValue = mMinimum + ((mMaximum - mMinimum) * ((mBtnSlider.Left - mBtnLeft.Width) / (ClientRectangle.Width - mBtnRight.Width - mBtnLeft.Width - mBtnSlider.Width)))
            If mValue < mMinimum Then
                mValue = mMinimum
            ElseIf mValue > mMaximum Then
                mValue = mMaximum
            End If
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End If
    End Sub

#Region "Base"

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            ' A track click centres the slider on the pointer.
            SliderValue(e.X - mBtnSlider.Width \ 2)
        End If
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnClientSizeChanged(e As EventArgs)
        ArrangeSlider()
        MyBase.OnClientSizeChanged(e)
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        If Visible Then
            ArrangeSlider()
        End If
        MyBase.OnVisibleChanged(e)
    End Sub

#End Region

#Region "Slider button"

    Private Sub NiceHScrollBar_DefaultPaint(sender As Object, e As DefaultPaintEventArgs) Handles Me.DefaultPaint
        ' The content area is the track between the buttons, at least one pixel wide.
        Dim r As Rectangle = New Rectangle(mBtnLeft.Width, 0, 1, ClientRectangle.Height)
        If ClientRectangle.Width > mBtnRight.Width + mBtnLeft.Width Then
            r.Width = ClientRectangle.Width - (mBtnRight.Width + mBtnLeft.Width)
        End If
        e.ContentRectangle = r
    End Sub

#Region "Slider picture box"

    Private Sub mBtnSlider_MouseDown(sender As Object, e As MouseEventArgs) Handles mBtnSlider.MouseDown
        If e.Button = MouseButtons.Left Then
            ' Grab offset inside the slider, so that a drag keeps the same point under the cursor.
            mMouseDownX = e.X
        End If
    End Sub

#End Region

#Region "Left/Right button"

    Private Sub mBtnLeftRight_MouseDown(sender As Object, e As MouseEventArgs) Handles mBtnLeft.MouseDown, mBtnRight.MouseDown
        ' The first step applies immediately; the timer repeats it after 250 ms.
        mTimerStep = mSmallChange * CType(CType(sender, Control).Tag, Integer)
        Value = Value + mTimerStep
        mTmrStep.Interval = 250
        mTmrStep.Start()
    End Sub

    Private Sub mBtnLeftRight_MouseUp(sender As Object, e As MouseEventArgs) Handles mBtnLeft.MouseUp, mBtnRight.MouseUp
        mTmrStep.Stop()
        ' Passes the release on as this control's own mouse-up.
        MyBase.OnMouseUp(e)
    End Sub

    Private Sub mBtnSlider_MouseMove(sender As Object, e As MouseEventArgs) Handles mBtnSlider.MouseMove
        If e.Button = MouseButtons.Left Then
            ' e.X is relative to the slider, so the new left edge is the old left edge plus the
            ' movement since the press.
            SliderValue(e.X - mMouseDownX + mBtnSlider.Left)
        End If
    End Sub

#End Region

    Private Sub mTmrStep_Tick(sender As Object, e As EventArgs) Handles mTmrStep.Tick
        ' The interval halves 250→125→62→31→15→7, restarting the timer each time so the new
        ' interval applies. After that the step doubles, for example 1→2→4→8→16, stopping once its
        ' size reaches 10.
        If mTmrStep.Interval > 10 Then
            mTmrStep.Interval = mTmrStep.Interval \ 2
            mTmrStep.Stop()
            mTmrStep.Start()
        ElseIf Math.Abs(mTimerStep) < 10 Then
            mTimerStep *= 2
        End If
        Value = Value + mTimerStep
    End Sub

#End Region

End Class
