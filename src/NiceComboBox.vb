' A combo box made of a drop-down button and a popup form that hosts a list box, with most list
' properties forwarding straight to that hosted list. Clicking the control toggles the popup, and
' before each opening the popup is sized from MaxDropDownItems and the list's content height. A
' selection change in the list closes the popup, copies the entry into the control's text,
' repaints, and re-raises SelectedIndexChanged from this control. The constructor must create the
' button, then the popup (which takes the button), then assign List, because the List setter uses
' the popup.
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing
Public Class NiceComboBox
    Inherits NiceControl

    Public Shadows Event SelectedIndexChanged(sender As Object, e As NiceListBox.ItemEventArgs)

    Private WithEvents mPopup As PopupFormBase
    Private WithEvents mList As NiceListBox

    Protected mbtnDropDown As NiceButton
    Private mMaxDropDownItems As Integer = 8

#Region "Public Properties"
#Region "List Properties"

#Region "Item Management"
    Public Property SelectedIndex() As Integer
        Get
            Return mList.SelectedIndex
        End Get
        Set(ByVal value As Integer)
            mList.SelectedIndex = value
        End Set
    End Property
    Public Property SelectedItem() As Object
        Get
            Return mList.SelectedItem
        End Get
        Set(ByVal value As Object)
            mList.SelectedItem = value
        End Set
    End Property

    Public ReadOnly Property Items() As CallbackList(Of Object)
        Get
            Return mList.Items
        End Get
    End Property
    Public ReadOnly Property LockedItems() As CallbackList(Of Object)
        Get
            Return mList.LockedItems
        End Get
    End Property
    ''' <summary>
    ''' The setter discards any value; the shown text changes only when the list selection does,
    ''' through MyBase.Text.
    ''' </summary>
    Public Shadows Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            'this property has no function in combo boxes
        End Set
    End Property
#End Region

#Region "Drop Down Properties"
    Public Property MaxDropDownItems As Integer
        Get
            Return mMaxDropDownItems
        End Get
        Set(value As Integer)
            mMaxDropDownItems = value
        End Set
    End Property
    Public ReadOnly Property DropDownHeight As Integer
        Get
            ' Each item takes its height plus one margin, with one extra margin at the end; with a
            ' margin of 2, 8 items of height 20 give 8*22+2 = 178, cut down to the list's content
            ' height if that is smaller.
            Dim height As Integer = (MaxDropDownItems * (ItemHeight + NiceControl.OuterMarginY)) + _
                                     NiceControl.OuterMarginY
            If height > mList.ContentSize.Height Then height = mList.ContentSize.Height
            Return height
        End Get
    End Property
#End Region

#Region "Appearance"

    Public Property ItemHeight() As Integer
        Get
            Return mList.ItemHeight
        End Get
        Set(value As Integer)
            mList.ItemHeight = value
        End Set
    End Property

    Public Property DataSource() As Object
        Get
            Return mList.DataSource
        End Get
        Set(value As Object)
            mList.DataSource = value
        End Set
    End Property
    Public Property DisplayMember() As String
        Get
            Return mList.DisplayMember
        End Get
        Set(value As String)
            mList.DisplayMember = value
        End Set
    End Property
#End Region
#End Region
#End Region
#Region "Protected Properties"
#Region "DropDown Properties"
    Protected Friend Property List() As NiceListBox
        Get
            Return mList
        End Get
        Set(ByVal value As NiceListBox)
            ' Replacing the list removes and disposes the old one, and WithEvents moves the
            ' handlers to the new list; mPopup must already exist.
            If mList IsNot Nothing Then
                mPopup.Controls.Remove(mList)
                mList.Dispose()
            End If
            mList = value
            mList.Left = 0
            mList.Top = 0
            ' The list fills the popup's client area and is anchored on all sides, so it follows
            ' later popup resizes such as the height set in InitPopup.
            mList.Width = mPopup.ClientSize.Width
            mList.Height = mPopup.ClientSize.Height
            mList.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right Or AnchorStyles.Bottom
            mPopup.Controls.Add(mList)

        End Set
    End Property
    Protected Friend ReadOnly Property Popup() As PopupFormBase
        Get
            Return mPopup
        End Get
    End Property
#End Region
#End Region

    Public Sub New()
        MyBase.New(NiceControl.ControlType.Control, True)
        mbtnDropDown = NiceControl.CreateSymbolButton("6")
        Controls.Add(mbtnDropDown)
        mPopup = New PopupFormBase(Me, mbtnDropDown)
        List = New NiceListBox()
        ' Text is cleared only at run time.
        If Me.DesignMode = False Then
            MyBase.Text = ""
        End If

    End Sub

    Protected Overrides Sub OnClientSizeChanged(e As System.EventArgs)
        ' Keeps the button flush with the right edge at full height; DefaultPaint shrinks the
        ' content rectangle by the same width so text does not run under it.
        mbtnDropDown.Left = ClientRectangle.Width - mbtnDropDown.Width
        mbtnDropDown.Height = ClientRectangle.Height
        MyBase.OnClientSizeChanged(e)


    End Sub
    Protected Overrides Sub OnClick(e As System.EventArgs)

        If mPopup.Visible Then
            mPopup.Close()
        Else
            mPopup.PopUp()
        End If
        MyBase.OnClick(e)
    End Sub

    Private Sub mList_ItemClick(sender As Object, e As JALVANO.NiceListBox.ItemEventArgs) Handles mList.SelectedIndexChanged
        ' Shares the list event with mList_SelectedIndexChanged; the popup closes only for a real
        ' index that matches the current selection.
        If e.Index > -1 And e.Index = SelectedIndex Then
            mPopup.Close()
        End If
    End Sub




    Private Sub NiceComboBox_DefaultPaint(sender As Object, e As NiceControl.DefaultPaintEventArgs) Handles Me.DefaultPaint
        e.ContentRectangle = New Rectangle(0, 0, ClientRectangle.Width - mbtnDropDown.Width, ClientRectangle.Height)
    End Sub

    Private Sub mList_SelectedIndexChanged(sender As Object, e As NiceListBox.ItemEventArgs) Handles mList.SelectedIndexChanged
        ' The list's default indexer, given the event's item, supplies the text that is shown.
        MyBase.Text = mList(e.Item)
        Me.Refresh()
        RaiseEvent SelectedIndexChanged(Me, e)
    End Sub

    Private Sub mPopup_InitPopup(sender As Object, e As System.EventArgs) Handles mPopup.InitPopup
        ' These run at every opening, so changes to alignment, items or MaxDropDownItems apply the
        ' next time the popup opens.
        mList.ItemAlignment = ContentAlignment
        mPopup.Height = DropDownHeight
    End Sub

    Private Sub mPopup_VisibleChanged(sender As Object, e As System.EventArgs) Handles mPopup.VisibleChanged
        ' When the popup hides and the pointer is outside the control, a mouse-leave is raised
        ' here, so the control does not keep a hover state it would otherwise miss.
        If ClientRectangle.Contains(PointToClient(Control.MousePosition)) = False And mPopup.Visible = False Then OnMouseLeave(EventArgs.Empty)
    End Sub
End Class
