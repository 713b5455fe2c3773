''' <summary>
''' Shared layout helpers for the wave edit controls. They hold fixed spacing values, place controls
''' left to right with an optional width stretch to a fraction of the parent's client width, pick
''' the widest of several controls, and resize a control so its client area fits a given inner
''' height plus bottom padding. Nothing is stored between calls; every method works only on the
''' controls passed in.
''' </summary>
Public Class WaveEditMetrics
    Public Shared ReadOnly Property PaddingBottom As Integer
        Get
            Return 10
        End Get
    End Property

    Public Shared ReadOnly Property SmallDistance As Integer
        Get
            Return 7
        End Get
    End Property

    Public Shared ReadOnly Property LargeDistance As Integer
        Get
            Return 15
        End Get
    End Property

    Public Enum AdjustWidthType
        None
        Width25
        Width50
        Width75
        Width100
    End Enum

    Public Shared Sub ArrangeControl(Control As Control, ControlBefore As Control)
        ArrangeControl(Control, ControlBefore, False, AdjustWidthType.None)
    End Sub

    Public Shared Sub ArrangeControl(Control As Control, AdjustWidth As AdjustWidthType)
        ArrangeControl(Control, Nothing, False, AdjustWidth)
    End Sub

    Public Shared Sub ArrangeControl(Control As Control, ControlBefore As Control, AdjustWidth As AdjustWidthType)
        ArrangeControl(Control, ControlBefore, False, AdjustWidth)
    End Sub

    Public Shared Sub ArrangeControl(Control As Control, ControlBefore As Control, Separator As Boolean)
        ArrangeControl(Control, ControlBefore, Separator, AdjustWidthType.None)
    End Sub

    ''' <summary>
    ''' The control is placed after ControlBefore with a gap of 7, or 15 when Separator is set; with
    ''' no predecessor it starts at 0. For example, with a parent client width of 400, Width50 gives
    ''' 400\2-7=193, and a control at Left 100 becomes 93 wide. Width100 skips the Select and uses
    ''' the full 400.
    ''' </summary>
    Public Shared Sub ArrangeControl(Control As Control, ControlBefore As Control, Separator As Boolean, AdjustWidth As AdjustWidthType)
        If ControlBefore Is Nothing Then
            Control.Left = 0
        Else
            Dim loSubDistance As Integer = WaveEditMetrics.SmallDistance
            If Separator Then loSubDistance = WaveEditMetrics.LargeDistance
            Control.Left = ControlBefore.Left + ControlBefore.Width + loSubDistance
        End If

        ' Width is adjusted only when the control has a parent and a width type other than None
        ' was requested.
        If Control.Parent IsNot Nothing And AdjustWidth <> AdjustWidthType.None Then
            Dim loClientWidth As Integer = Control.Parent.ClientRectangle.Width
            Select Case AdjustWidth
                Case AdjustWidthType.Width25
                    loClientWidth = (loClientWidth \ 4) - WaveEditMetrics.SmallDistance
                Case AdjustWidthType.Width50
                    loClientWidth = (loClientWidth \ 2) - WaveEditMetrics.SmallDistance
                Case AdjustWidthType.Width75
                    loClientWidth = (loClientWidth * 3 \ 4) - WaveEditMetrics.SmallDistance
            End Select
            ' If the computed boundary is not right of the control's Left, the width is left as it
            ' was rather than set to zero or below.
            If loClientWidth > Control.Left Then Control.Width = loClientWidth - Control.Left
        End If

    End Sub

    ''' <summary>
    ''' Ties keep the earlier control, and an empty argument list returns Nothing.
    ''' </summary>
    Public Shared Function GetWidestControl(ParamArray Controls() As Control) As Control
        'returns the widest Control in the given Array
        Dim loWidestControl As Control = Nothing
        If Controls.Length > 0 Then
            loWidestControl = Controls(0)
            For loIndex As Integer = 1 To Controls.Length - 1
                If Controls(loIndex).Width > loWidestControl.Width Then loWidestControl = Controls(loIndex)
            Next
        End If
        Return loWidestControl
    End Function

    Public Shared Sub AdjustHeight(Control As Control, RequiredInnerHeight As Integer)
        'adjust Height
        If Control.ClientRectangle.Height <> RequiredInnerHeight + WaveEditMetrics.PaddingBottom Then
            ' Height minus client height is the control's non-client chrome, which is kept. For
            ' example, with Height 50, client 46 and required 23, the new Height is
            ' 50-46+23+10=37, giving a client height of 33. This version both grows and shrinks
            ' the control.
            Control.Height = Control.Height - Control.ClientRectangle.Height + RequiredInnerHeight + WaveEditMetrics.PaddingBottom
        End If

    End Sub

    Public Shared Sub AdjustHeightIfNeeded(Control As Control, RequiredInnerHeight As Integer)
        'adjust Height
        If Control.ClientRectangle.Height < RequiredInnerHeight + WaveEditMetrics.PaddingBottom Then
            ' Unlike AdjustHeight, this version only grows the control; a client area already tall
            ' enough is left untouched.
            Control.Height = Control.Height - Control.ClientRectangle.Height + RequiredInnerHeight + WaveEditMetrics.PaddingBottom
        End If

    End Sub

End Class
