' Combines a text box, two step buttons, a repeat timer and a painted slider thumb into one
' control that edits a Double between MinValue and MaxValue. Property setters, keys, typing,
' buttons, the timer and dragging all change the value through SetValue. SetValue clamps and
' formats the value, rewrites the text, moves the thumb through SetSlider and raises ValueChanged.
' ArrangeControls computes the pixel geometry that SetSlider and GetValueFromSliderPos convert
' with: the text area, the bar and the thumb travel from miSliderMin to miSliderMax. It therefore
' has to run before them after a size, font, bound or decimals change. The drag state is kept in
' miSliderOffsetX and the thumb's look in mSliderState, which Paint reads.
Option Strict On
Option Explicit On
Imports System.ComponentModel


''' <summary>
''' Represents a slider control with a numeric up-down control
''' </summary>
Partial Public Class NumericSlider : Inherits UserControl
    ''' <summary>
    ''' Represents the method that will handle the ValuChanged event
    ''' </summary>
    Public Delegate Sub ValueChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Raised from SetValue when the stored value changes, and also on a forced call with an
    ''' unchanged value, as the bound and Decimals setters make.
    ''' </summary>
    Public Event ValueChanged As ValueChangedEventHandler


    ''' <summary>
    ''' A stored 0 for either step means "use the default", which SmallChangeInternal and
    ''' LargeChangeInternal replace with 1/100 of the range.
    ''' </summary>
    Private mdSmallChange As Double = 0.0
    Private mdLargeChange As Double = 0.0
    ''' <summary>
    ''' Signed step that each tmrStep tick adds; set by btn_MouseDown and reset to 0 by btn_MouseUp.
    ''' </summary>
    Private mdTimerChange As Double = 0.0

    ''' <summary>
    ''' The setters keep MinValue strictly below MaxValue, which SetSlider and GetValueFromSliderPos
    ''' divide by.
    ''' </summary>
    Private mdMinValue As Double = -1.0#
    Private mdMaxValue As Double = 2.0#
    Private mdValue As Double = 1.0#
    ''' <summary>
    ''' Pixel range for the thumb's left edge, set by ArrangeControls; the thumb's right edge stops
    ''' 2 px left of nbMore.
    ''' </summary>
    Private miSliderMin As Integer
    Private miSliderMax As Integer
    ''' <summary>
    ''' Integer.MinValue means no drag is in progress; otherwise it holds the distance from the
    ''' thumb's left edge to the point where it was grabbed.
    ''' </summary>
    Private miSliderOffsetX As Integer = Integer.MinValue
    Private miDecimals As Integer = 4

    Private mrctSlider As Rectangle
    Private mrctSliderBar As Rectangle
    Private mrctText As Rectangle
    Private mbSliderBack As Drawing2D.LinearGradientBrush
    ''' <summary>
    ''' Slider and Up-DownControl
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Gets or sets the lower bound of the slider
    ''' </summary>
    ''' <remarks></remarks>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    Public Property MinValue() As Double
        Get
            Return mdMinValue
        End Get
        Set(ByVal Value As Double)
            ' Values at or above the current maximum are ignored silently, so raising both bounds
            ' past the old maximum needs MaxValue set first.
            If Value < mdMaxValue Then
                mdMinValue = Value
                ' Layout comes first because the text box width is measured from the bound
                ' strings, and the thumb travel depends on it.
                Call ArrangeControls()
                ' A value left below the new minimum is clamped up. For example, with range -1..2
                ' and value 1, MinValue = 1.5 makes the value 1.5. Otherwise a forced SetValue
                ' moves the thumb to the value's new relative position and raises ValueChanged
                ' anyway.
                If mdMinValue > mdValue Then
                    Call SetValue(mdMinValue)
                Else
                    Call SetValue(mdValue, True)
                End If
                Refresh()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets the upper bound of the slider
    ''' </summary>
    ''' <remarks></remarks>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    Public Property MaxValue() As Double
        Get
            Return mdMaxValue
        End Get
        Set(ByVal Value As Double)
            ' Mirrors MinValue: values at or below the minimum are ignored, and a value above the
            ' new maximum is clamped down.
            If Value > mdMinValue Then
                mdMaxValue = Value
                Call ArrangeControls()
                If mdMaxValue < mdValue Then
                    Call SetValue(mdMaxValue)
                Else
                    Call SetValue(mdValue, True)
                End If
                Refresh()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets the value to be displayed
    ''' </summary>
    ''' <remarks></remarks>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    Public Property Value() As Double
        Get
            Return mdValue
        End Get
        Set(ByVal Value As Double)
            ' Unlike SetValue, which clamps, this setter discards out-of-range values and leaves
            ' the current value unchanged.
            If Value >= mdMinValue And Value <= mdMaxValue Then
                Call SetValue(Value)
                Refresh()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets the number of decimal places to be displayed
    ''' </summary>
    ''' <remarks></remarks>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    Public Property Decimals() As Integer
        Get
            Return miDecimals
        End Get
        Set(ByVal Value As Integer)
            ' Negative or unchanged counts are ignored. A new count changes the formatted bound
            ' strings, so the text box is re-measured and the text reformatted.
            If Value >= 0 And Value <> miDecimals Then
                miDecimals = Value
                ArrangeControls()
                SetValue(mdValue, True)
                Refresh()
            End If
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets a value to be added or substracted
    ''' when Page up or down is pressed
    ''' </summary>
    ''' <remarks></remarks>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    Public Property LargeChange() As Double
        Get
            Return mdLargeChange
        End Get
        Set(ByVal Value As Double)
            ' 0 or less stores 0, which means the range/100 default. A positive value not larger
            ' than SmallChange is ignored.
            If Value <= 0 Then
                mdLargeChange = 0.0
            ElseIf Value <= mdSmallChange Then
                Exit Property
            Else
                mdLargeChange = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Step used for PageUp and PageDown. With the default range -1..2 and no explicit value, it is
    ''' (2 - (-1)) / 100 = 0.03.
    ''' </summary>
    Private ReadOnly Property LargeChangeInternal() As Double
        Get
            'default Value is 1/100 of the range if it's value is <= 0
            If mdLargeChange = 0.0 Then
                Return (MaxValue - MinValue) / 100.0
            Else
                Return mdLargeChange
            End If
        End Get
    End Property
    ''' <summary>
    ''' Gets or sets a value to be added or substracted
    ''' when Up or Down is pressed
    ''' </summary>
    ''' <remarks></remarks>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
    Public Property SmallChange() As Double
        Get
            Return mdSmallChange
        End Get
        Set(ByVal Value As Double)
            ' When LargeChange is 0, any positive value is rejected here, so a positive
            ' SmallChange is kept only after a larger positive LargeChange has been set.
            If Value <= 0 Then
                mdSmallChange = 0.0
            ElseIf Value >= LargeChange Then
                Exit Property
            Else
                mdSmallChange = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Step for the arrow keys, buttons and timer. With both steps left at 0 it equals the
    ''' LargeChange default, so both step sizes match.
    ''' </summary>
    Private ReadOnly Property SmallChangeInternal() As Double
        Get
            'default Value is 1/100 of the range if it's value is <= 0
            If mdSmallChange = 0.0 Then
                Return (MaxValue - MinValue) / 100.0
            Else
                Return mdSmallChange
            End If
        End Get
    End Property

    ''' <summary>
    ''' An unforced call on an unchanged value only rewrites the text if it differs, so the box
    ''' shows the formatted value once the window exists.
    ''' </summary>
    Private Sub NumericSlider_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleCreated
        Call SetValue(mdValue)
    End Sub

    Private Sub NumericSlider_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' A press on the thumb starts a drag with any button, although MouseMove only drags while
        ' the left button is held.
        If mrctSlider.Contains(e.Location) Then
            'start sliding mode
            Call SetState(NiceControl.ControlState.MouseDown)
            miSliderOffsetX = e.Location.X - mrctSlider.Left
            Call Invalidate(mrctSlider)
        ElseIf e.Button = Windows.Forms.MouseButtons.Left And mrctSliderBar.Contains(e.Location) Then
            ' A left click on the bar jumps the thumb so that its center lands on the cursor. For
            ' example, with a 27 px thumb and a click at x = 100, the left edge goes to 100 - 13 =
            ' 87.
            Call SetValue(GetValueFromSliderPos(e.Location.X - mrctSlider.Width \ 2))
        End If
    End Sub
    Private Sub NumericSlider_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Dim state As NiceControl.ControlState = NiceControl.ControlState.Normal

        If e.Button = Windows.Forms.MouseButtons.Left Then
            'we are in sliding mode, which keeps the pressed look
            If miSliderOffsetX <> Integer.MinValue Then Call SetValue(GetValueFromSliderPos(e.Location.X - miSliderOffsetX))
            ' Taking the current state means a drag never changes the look, so no repaint is
            ' triggered here.
            state = mSliderState
        Else
            'mouse over only
            If mrctSlider.Contains(e.Location) Then state = NiceControl.ControlState.MouseOver
        End If

        ' Only a real change of look invalidates the thumb area, which avoids a repaint on every
        ' move.
        If state <> mSliderState Then
            Call SetState(state)
            Call Invalidate(mrctSlider)
        End If
    End Sub
    ''' <summary>
    ''' Restores the normal look on leaving; miSliderOffsetX is left as it is, so the drag state is
    ''' only cleared on MouseUp.
    ''' </summary>
    Private Sub NumericSlider_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        Call SetState(NiceControl.ControlState.Normal)
        Call Invalidate(mrctSlider)
    End Sub
    Private Sub NumericSlider_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Try
            With e.Graphics
                .FillRectangle(mbSliderBack, mrctSliderBar)
                ' The thumb brush is built per paint from mSliderState and disposed by Using. The
                ' text area is filled with the text box's back color, so the margin around the box
                ' matches it.
                Using oSliderBrush As Brush = NiceControl.CreateBrush(NiceControl.ControlType.Button, NiceControl.ColorType.Background, mrctSlider, Enabled, mSliderState), oTextBrush As New SolidBrush(txtNumber.BackColor)
                    .FillRectangle(oSliderBrush, mrctSlider)
                    .FillRectangle(oTextBrush, mrctText)
                End Using
            End With
        Catch ex As Exception ' had an execution engine crash
        End Try
    End Sub
    ''' <summary>
    ''' FontChanged is included because the font changes the measured text width. ArrangeControls
    ''' must run before SetSlider, which reads miSliderMin, miSliderMax and mrctText.
    ''' </summary>
    Private Sub NumericSlider_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize, Me.SizeChanged, Me.VisibleChanged, Me.FontChanged
        Call ArrangeControls()
        Call SetSlider()
        Call Refresh()
    End Sub

    Private Sub NumericSlider_MouseUp(ByVal sender As Object,
                                      ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If mrctSlider.Contains(e.Location) Then Call SetState(NiceControl.ControlState.MouseOver) Else Call SetState(NiceControl.ControlState.Normal)
        ' Ends any drag; MouseMove drags only while this differs from Integer.MinValue.
        miSliderOffsetX = Integer.MinValue
        Call Invalidate(mrctSlider)
    End Sub


    Private Sub SetTextSize()
    End Sub
    Private Sub SetValue(ByVal newValue As Double, Optional ByVal Force As Boolean = False)
        ' The caret and selection are saved so that rewriting the text does not move them while
        ' the user types.
        Dim Start As Integer = txtNumber.SelectionStart
        Dim Length As Integer = txtNumber.SelectionLength

        'Делаем значение в рамках допустимого 
        If newValue < MinValue Then
            newValue = MinValue
        ElseIf newValue > MaxValue Then
            newValue = MaxValue
        End If
        'Округляем значение согласно количеству знаков после запятой
        If Decimals = 0 Then newValue = Math.Round(newValue, 0)

        ' For example, with Decimals = 0, 1.6 is rounded to 2. If that equals the stored value,
        ' only the text is resynchronized and no event is raised.
        If newValue <> mdValue Or Force = True Then
            'Оновление текста в текстбюксе
            mdValue = newValue
            txtNumber.Text = GetValueString()
            txtNumber.SelectionStart = Start
            txtNumber.SelectionLength = Length

            SetSlider()
            Call Refresh() ' Redraw Slider
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        ElseIf txtNumber.Text <> GetValueString() Then
            txtNumber.Text = GetValueString()
            txtNumber.SelectionStart = Start
            txtNumber.SelectionLength = Length
        End If
    End Sub

    ''' <summary>
    ''' Arranges TextBox and Buttons for the required size
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ArrangeControls()

        Call SetTextBoxWidth()
        ' mrctText.Height equals txtNumber.Height + 7, so this reserves the text area plus four
        ' thumb-sized squares. For a 50 x 20 box that is 50 + 4 + 4 * 27 = 162 px.
        Dim controlWidth As Integer = txtNumber.Width + 4 + 4 * (txtNumber.Height + 7)
        If Width < controlWidth Then
            ' Setting Width raises Resize, whose handler runs this method again at the new width,
            ' so layout finishes there.
            Width = controlWidth
            Exit Sub
        End If

        nbLess.Left = 0
        nbLess.Top = 0
        nbLess.Height = mrctText.Height
        nbLess.Width = mrctText.Height

        nbMore.Left = Me.ClientRectangle.Width - nbMore.Width
        nbMore.Top = 0
        nbMore.Height = mrctText.Height
        nbMore.Width = mrctText.Height

        txtNumber.Top = 3
        txtNumber.Left = nbLess.Width + 4

        ' The text area is the box plus 2 px on each side and 7 px in height; Paint fills it to
        ' frame the box.
        mrctText = New Rectangle(txtNumber.Left - 2, 0, txtNumber.Width + 4, txtNumber.Height + 7)

        miSliderMin = mrctText.Right + 2
        ' The thumb is a square as tall as the text area, so its width is taken off the travel.
        miSliderMax = nbMore.Left - mrctText.Height - 2

        mrctSliderBar = New Rectangle(miSliderMin - 1, 0, nbMore.Left - miSliderMin - 1, mrctText.Height)
        ' The gradient brush is tied to the bar's rectangle, so the old one is disposed and a new
        ' one is built on every layout.
        If mbSliderBack IsNot Nothing Then mbSliderBack.Dispose()
        mbSliderBack = NiceControl.CreateBrush(NiceControl.ControlType.Edit, NiceControl.ColorType.Background, mrctSliderBar, Enabled, NiceControl.ControlState.Normal)
        ' Outer height minus client height is the border size, so the client area becomes exactly
        ' as tall as the text area. For example, 40 - 36 + 27 = 31.
        Height = Height - ClientRectangle.Height + mrctText.Height
    End Sub
    Private Sub SetSlider()
        Dim xPos As Integer
        ' For example, value 1 in -1..2 gives 2/3; with travel 60..150 the thumb's left edge is at
        ' 60 + CInt(90 * 2/3) = 120.
        Dim percentage As Double = (mdValue - mdMinValue) / (mdMaxValue - mdMinValue)
        xPos = miSliderMin + CInt((miSliderMax - miSliderMin) * percentage)

        mrctSlider = New Rectangle(xPos, 0, mrctText.Height, mrctText.Height)

        ' While the left button is held the state is left alone, so the pressed look lasts through
        ' a drag.
        If MouseButtons <> Windows.Forms.MouseButtons.Left Then
            ' Without a window the control is not under the mouse, and reading the position would
            ' create the window too early, as in SetTextBoxWidth.
            If IsHandleCreated AndAlso mrctSlider.Contains(PointToClient(MousePosition)) Then
                SetState(NiceControl.ControlState.MouseOver)
            Else
                SetState(NiceControl.ControlState.Normal)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hands focus to the text box, where the key and text handlers act.
    ''' </summary>
    Private Sub btn_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        txtNumber.Focus()
    End Sub
    Private Sub btn_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles nbLess.MouseDown, nbMore.MouseDown
        ' nbMore steps up and nbLess steps down by the small step.
        Dim dChange As Double = SmallChangeInternal
        If sender Is nbLess Then dChange *= -1

        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' One step is taken at once; the timer then repeats the same step every 250 ms until
            ' the button is released.
            Call SetValue(mdValue + dChange)
            mdTimerChange = dChange
            tmrStep.Interval = 250
            tmrStep.Enabled = True
        End If
    End Sub
    Private Sub btn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles nbLess.MouseUp, nbMore.MouseUp
        ' Releasing either button with any mouse button stops the repetition.
        tmrStep.Enabled = False
        mdTimerChange = 0.0
    End Sub
    Private Sub txtNumber_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNumber.KeyDown
        ' SetValue clamps, so stepping past a bound stops at it. Handled keeps the text box from
        ' also acting on these keys.
        If e.KeyCode = Keys.Up Then
            Call SetValue(mdValue + SmallChangeInternal)
            e.Handled = True
        ElseIf e.KeyCode = Keys.Down Then
            Call SetValue(mdValue - SmallChangeInternal)
            e.Handled = True
        ElseIf e.KeyCode = Keys.PageUp Then
            Call SetValue(mdValue + LargeChangeInternal)
            e.Handled = True
        ElseIf e.KeyCode = Keys.PageDown Then
            Call SetValue(mdValue - LargeChangeInternal)
            e.Handled = True
        End If
    End Sub
    Private Sub txtNumber_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumber.KeyPress
        ' Empty branches accept the character; only the final Else rejects it.
        If Char.IsControl(e.KeyChar) Then
            'allow all control characters
        ElseIf msAllowedChars.Contains(e.KeyChar) And txtNumber.SelectionStart < GetValueString().Length Then
            'do not allow to type more numbers
        ElseIf e.KeyChar = CChar(msDecimalSep) And Not txtNumber.Text.Contains(msDecimalSep) And miDecimals > 0 Then
            'allow only one decimal seperator and none if decimals = 0
        ElseIf e.KeyChar = msNegativeSign And txtNumber.SelectionStart = 0 And mdMinValue < 0 Then
            'allow only one negative sign (at pos 0)
        Else
            e.Handled = True
        End If
    End Sub


    Private mbTextUpdating As Boolean
    Private Sub txtNumber_TextChanged(sender As Object, e As EventArgs) Handles txtNumber.TextChanged
        ' The flag blocks re-entry, because this handler and SetValue both assign Text, which
        ' raises TextChanged again.
        If Not mbTextUpdating Then
            mbTextUpdating = True

            'just an extra safety check, should not be necessary
            Dim sNewText As String = ""
            ' Pasted text can bypass KeyPress, so the text is rebuilt keeping only a leading sign
            ' when negatives are allowed, the first separator when decimals are allowed, and
            ' digits.
            For i As Integer = 0 To txtNumber.Text.Length - 1
                Dim c As String = txtNumber.Text.Substring(i, 1)
                If i = 0 And mdMinValue < 0 And c = msNegativeSign Then
                    sNewText += c
                ElseIf c = msDecimalSep And Not sNewText.Contains(msDecimalSep) And miDecimals > 0 Then
                    sNewText += c
                ElseIf msAllowedChars.Contains(c) Then
                    sNewText += c
                End If
            Next
            If sNewText.Length > 0 Then
                Try
                    ' SetValue clamps the parsed value and rewrites the text. For example, typing
                    ' 5 before "1.00" in range -1..2 gives 51, which becomes "2.00".
                    Call SetValue(Double.Parse(sNewText))
                Catch ex As Exception
                    ' Text that cannot be parsed, such as a lone sign or separator, is replaced by
                    ' the current formatted value.
                    txtNumber.Text = GetValueString()
                End Try
            Else
                txtNumber.Text = GetValueString()
            End If
            mbTextUpdating = False
        End If
    End Sub


    Private Function GetValueFromSliderPos(ByVal SliderPos As Integer) As Double
        ' The pixel is clamped to the thumb travel, so dragging past either end gives exactly the
        ' bound.
        If SliderPos < miSliderMin Then
            SliderPos = miSliderMin
        ElseIf SliderPos > miSliderMax Then
            SliderPos = miSliderMax
        End If
        ' This is the inverse of SetSlider. "/" on Integers yields a Double in VB, so there is no
        ' truncation; for example, 120 in 60..150 with range -1..2 gives -1 + 60/90 * 3 = 1.
        Return mdMinValue + (SliderPos - miSliderMin) / (miSliderMax - miSliderMin) * (mdMaxValue - mdMinValue)
    End Function
    Private Function GetValueString() As String
        Return GetValueString(mdValue)
    End Function
    Private Function GetValueString(ByVal Value As Double) As String

        ' ToString uses the current culture, which is the same one msDecimalSep comes from.
        Dim s As String = Math.Round(Value, miDecimals).ToString()

        Dim pos As Integer = s.IndexOf(msDecimalSep)
        Dim iPadCount As Integer
        If pos = -1 And miDecimals > 0 Then
            'we need a fucking .x for every fucking double
            'who the hell had this idea?s
            s += msDecimalSep
            ' A whole number gets the separator plus all its zeros. For example, with Decimals =
            ' 4, 1 becomes "1.0000".
            iPadCount = miDecimals
        Else
            ' This counts the missing fraction digits: "1.5" with 4 decimals gives 4 - (3 - 1) + 1
            ' = 3, so "1.5000". With Decimals = 0 and no separator it works out to -Length, so
            ' PadRight leaves the string unchanged.
            iPadCount = miDecimals - (s.Length - pos) + 1
        End If

        s = s.PadRight(s.Length + iPadCount, "0"c)

        Return s
    End Function

    ''' <summary>
    ''' Text is measured on this bitmap rather than on the window, whose handle that would create
    ''' before the control has a parent: under Mono such a window stays outside its parent.
    ''' </summary>
    Private Shared ReadOnly moMeasureBitmap As New Bitmap(1, 1)

    Private Sub SetTextBoxWidth()
        Dim gTemp As Graphics

        ' A Graphics is created from the shared bitmap on each call and disposed at the end; the
        ' bitmap itself is kept for reuse.
        gTemp = Graphics.FromImage(moMeasureBitmap)
        ' The text box is sized to the wider of the two bound strings plus one pixel, so any value
        ' in range fits.
        Dim maxValueWidth As Integer = CInt(gTemp.MeasureString(GetValueString(MaxValue), Font).Width)
        Dim minValueWidth As Integer = CInt(gTemp.MeasureString(GetValueString(MinValue), Font).Width)

        If maxValueWidth > minValueWidth Then
            txtNumber.Width = maxValueWidth + 1
        Else
            txtNumber.Width = minValueWidth + 1
        End If

        gTemp.Dispose()
    End Sub

    Private Sub tmrStep_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrStep.Tick
        ' Once the value is clamped at a bound, further ticks leave it unchanged, so ValueChanged
        ' stops being raised.
        Call SetValue(mdValue + mdTimerChange)
    End Sub
    ''' <summary>
    ''' Holds the mouse state combined by Or with the focus flag; Paint builds the thumb brush from
    ''' it.
    ''' </summary>
    Private mSliderState As NiceControl.ControlState = NiceControl.ControlState.Normal
    Private msAllowedChars As String = "0123456789"
    ''' <summary>
    ''' The separator and sign are read from the current culture when the control is created; they
    ''' drive both the formatting and the key filter.
    ''' </summary>
    Private msDecimalSep As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
    Private msNegativeSign As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NegativeSign
    Private Sub SetState(ByVal Value As NiceControl.ControlState)
        Dim State As NiceControl.ControlState = NiceControl.ControlState.Normal
        ' ContainsFocus is also true when the text box has focus, so typing keeps the focused look
        ' on the thumb.
        If ContainsFocus Then State = NiceControl.ControlState.Focus

        mSliderState = State Or Value
    End Sub
End Class
