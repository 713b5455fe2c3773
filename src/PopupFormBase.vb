''' <summary>
''' A borderless form drops down from a host control and is toggled by a separate button's Click.
''' PopUp matches the host's left edge and width, raises InitPopup, then places itself below the
''' host or above it when there is no room. It is shown owned by the host's form and takes mouse
''' capture. Close only starts a 25 ms timer; the tick hides the form, releases capture and raises
''' PopupClose, while activation of the popup stops the timer and cancels the close. Capture is held
''' while the pointer is outside, so an outside left click closes the popup, and released while
''' inside, so child controls receive input.
''' </summary>
Public Class PopupFormBase


#Region " Events "

    Public Event PopupClose(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Event InitPopup(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region " Private members "

    ''' <summary>
    ''' The host supplies position, width and font, and its LocationChanged, Leave, ParentChanged
    ''' and HandleCreated events are handled here.
    ''' </summary>
    Private WithEvents mParent As Control
    Private mPopupButton As Control

    ''' <summary>
    ''' True from PopUp until the close tick; the close triggers act only while it is set.
    ''' </summary>
    Private mbShown As Boolean = False

    ''' <summary>
    ''' Set by Close and cleared by PopUp; it stops MouseLeave from taking capture back while a
    ''' close is pending.
    ''' </summary>
    Private mClosing As Boolean = False

    Private WithEvents mTimerClose As New Timer

#End Region


#Region " Protected methods "

    Protected Friend Overridable Sub onInitPopup()
        RaiseEvent InitPopup(Me, EventArgs.Empty)
    End Sub

#End Region


#Region " Public Methods "
    Public Sub New(ByVal Parent As Control, ByVal PopUpButton As Control)
        MyBase.New()
        Me.mParent = Parent
        Me.mPopupButton = PopUpButton

        ' A host not yet in a container gets hooked later, through ParentChanged or HandleCreated.
        If Me.mParent.Parent IsNot Nothing Then AddHandlers()

        Me.SetStyle(ControlStyles.Selectable, False)

        Me.mTimerClose.Interval = 25
    End Sub

    Public Sub PopUp()
        Me.mClosing = False

        ' The host's top-left corner in screen coordinates.
        Dim PopupStart As Point = Me.mParent.PointToScreen(New Point(0, 0))

        Me.ShowInTaskbar = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.StartPosition = FormStartPosition.Manual

        Me.SetStyle(ControlStyles.Selectable, False)

        Me.Font = Me.mParent.Font

        Me.Left = PopupStart.X
        Me.Width = Me.mParent.Width

        ' Runs after the width is set and before vertical placement, so a handler can set the
        ' Height that the flip test uses.
        Me.onInitPopup()


        ' Flips above the host when there is no room below. Example: screen bottom 1080, host at Y
        ' 900 with height 25, popup height 200: 200 + 900 + 25 = 1125 > 1080, so Top = 700.
        If Me.Height + PopupStart.Y + Me.mParent.Height > Screen.FromControl(Me.mParent).Bounds.Bottom Then
            Me.Top = PopupStart.Y - Me.Height
        Else
            Me.Top = PopupStart.Y + Me.mParent.Height
        End If

        Me.TopLevel = True
        Me.Show(Me.mParent.FindForm)
        Me.mbShown = True
        ' Focus goes to the first child, if there is one.
        If Controls.Count > 0 Then Controls(0).Focus()

        ' With capture held, a click outside the popup still reaches MouseDown with a location
        ' outside the client area.
        Me.Capture = True

    End Sub

    Public Sub Close()
        ' Calling this on a hidden popup does nothing and raises no PopupClose.
        If Me.Visible Then
            mClosing = True
            Me.mTimerClose.Start()
        End If
    End Sub

    Private Sub _MouseDown(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.mTimerClose.Stop()
    End Sub

    Private Sub _CloseEvents(ByVal sender As Object, ByVal e As System.EventArgs) Handles mParent.LocationChanged, mParent.Leave

        ' The popup stays open while it or any of its children holds focus.
        If Me.mbShown And Not Me.ContainsFocus Then
            For Each ctrl As Control In Me.Controls
                If ctrl.ContainsFocus Then
                    Exit Sub
                End If
            Next
            Me.Close()
        End If

    End Sub

    Private Sub mTimerClose_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mTimerClose.Tick
        ' Stopping the timer first makes each Close produce one tick.
        Me.mTimerClose.Stop()
        Me.mbShown = False
        Me.Hide()
        Me.Capture = False
        RaiseEvent PopupClose(Me, EventArgs.Empty)
    End Sub

    Private Sub mPopupButton_onClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The button toggles the popup: it opens when hidden and closes when visible.
        If Not Me.Visible Then
            Me.PopUp()
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' A host inside a container that is not yet on a form finds the form once its window exists.
    ''' </summary>
    Private Sub mParent_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mParent.ParentChanged, mParent.HandleCreated
        If Me.mParent.Parent IsNot Nothing Then AddHandlers()
    End Sub

    Private Sub AddHandlers()
        ' Each handler is removed first, so a host that changes container is hooked once.
        RemoveHandler mPopupButton.Click, AddressOf mPopupButton_onClick
        AddHandler mPopupButton.Click, AddressOf mPopupButton_onClick
        ' FindForm returns Nothing while the host is off a form; Deactivate is then hooked on a
        ' later ParentChanged or HandleCreated.
        Dim Form As Form = mParent.FindForm()
        If Form IsNot Nothing Then
            RemoveHandler Form.Deactivate, AddressOf Me._CloseEvents
            AddHandler Form.Deactivate, AddressOf Me._CloseEvents
        End If
    End Sub

    Private Sub PopupFormBase_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Activating the popup cancels a close that is still waiting for its tick.
        Me.mTimerClose.Stop()
    End Sub

    Private Sub PopupFormBase_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles MyBase.ControlAdded
        ' Leaving a child control also runs the leave check, so capture is retaken when the
        ' pointer exits through a child.
        AddHandler e.Control.MouseLeave, AddressOf PopupFormBase_MouseLeave
    End Sub

    Private Sub PopupFormBase_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles MyBase.ControlRemoved
        RemoveHandler e.Control.MouseLeave, AddressOf PopupFormBase_MouseLeave
    End Sub

    Private Sub PopupFormBase_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        If Not Me.ClientRectangle.Contains(e.Location) And e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Close()
        End If
    End Sub

    Private Sub PopupFormBase_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
        If Me.ClientRectangle.Contains(Me.PointToClient(Control.MousePosition)) Then
            Me.Capture = False
        End If
    End Sub

    Private Sub PopupFormBase_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        ' Capture is retaken only when the pointer is truly outside and no close is pending.
        If Not Me.ClientRectangle.Contains(Me.PointToClient(Control.MousePosition)) And Not mClosing Then
            Me.Capture = True
        End If
    End Sub

    Private Sub PopupFormBase_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' VB's And binds tighter than Or, so this reads as (inside and captured) or hidden.
        If Me.ClientRectangle.Contains(e.Location) And Me.Capture Or Not Me.Visible Then
            Me.Capture = False
        End If
    End Sub

    Private Sub PopupFormBase_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Not Me.Visible Then
            Me.Capture = False
        End If
    End Sub

#End Region

End Class
