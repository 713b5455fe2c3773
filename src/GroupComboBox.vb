''' <summary>
''' Wraps a grouped list box as the drop-down list of a combo box and passes groups, sorting and
''' per-group expanded state straight through to it. When a group collapses or expands, the popup
''' height is reset to DropDownHeight so the drop-down follows the new content. With a selection,
''' the closed box shows the selected item drawn by the list's own item drawing.
''' </summary>
Public Class GroupComboBox
    Inherits NiceComboBox

#Region "Constructor and Destructor"

    Public Sub New()
        MyBase.New()
        mList = New GroupListBox()
        ' The same instance becomes the base class's list, so the base and these group members
        ' work on one object.
        List = mList
    End Sub

#End Region

#Region "Group Handling"

    Public ReadOnly Property Groups() As GroupCollection
        Get
            Return mList.Groups
        End Get
    End Property

    Public Shadows Property Sorted() As Boolean
        Get
            Return mList.Sorted
        End Get
        Set(ByVal value As Boolean)
            mList.Sorted = value
        End Set
    End Property

    Default Public Shadows Property Expanded(ByVal Group As IGroup) As Boolean
        Get
            Return mList(Group)
        End Get
        Set(ByVal value As Boolean)
            mList(Group) = value
        End Set
    End Property

    Public ReadOnly Property ItemGroup(ByVal Item As IGroupItem) As IGroup
        Get
            Return mList.ItemGroup(Item)
        End Get
    End Property

    Private Sub mList_GroupCollapsed(ByVal sender As GroupListBox, ByVal e As System.EventArgs) Handles mList.GroupCollapsed
        mList.BeginUpdate()
        ' Done between BeginUpdate and EndUpdate so the list is not redrawn while the popup
        ' resizes.
        Popup.Height = DropDownHeight
        mList.EndUpdate()
    End Sub

    Private Sub mList_GroupExpanded(ByVal sender As GroupListBox, ByVal e As System.EventArgs) Handles mList.GroupExpanded
        mList.BeginUpdate()
        Popup.Height = DropDownHeight
        mList.EndUpdate()
    End Sub


#End Region


#Region "Group Drawing"

    Private Sub GroupComboBox_DefaultPaint(ByVal sender As Object, ByVal e As JALVANO.NiceControl.DefaultPaintEventArgs) Handles Me.DefaultPaint
        e.ContentRectangle = New Rectangle(0, 0, ClientRectangle.Width - mbtnDropDown.Width, ClientRectangle.Height)
        If Not SelectedItem Is Nothing Then
            e.ContentDraw = DefaultPaintEventArgs.ContentDrawMode.Standard
            DrawBackground(e)
            Dim r As Rectangle = Rectangle.Inflate(e.ContentRectangle, -OuterMarginX, -OuterMarginY)
            mList.OnDrawItem(New NiceListBox.DrawNiceItemEventArgs( _
                            mList, e.Graphics, Font, SelectedIndex, SelectedItem, MouseState, 0, r, Nothing))
            ' Cancelling suppresses the default content drawing; with no selection, default
            ' painting runs in the narrowed rectangle.
            e.Cancel = True
        End If
    End Sub

#End Region

End Class
