''' <summary>
''' Shows groups and their items as one flat list: each group is a header row in Items, followed by
''' its item rows. The handlers for the group collection's change events keep that layout in step by
''' inserting and removing rows. Expansion is stored per group GUID. Measuring gives the items of a
''' collapsed group zero height instead of removing them, so toggling a header only changes sizes
''' and painting. Drags carry the item in a DataObject, and a drop is resolved to a header or item
''' position and reported through DropItem without this control changing any rows. In-place renaming
''' uses a child TextBox that is created when the handle is created, so StartEdit and EndEdit depend
''' on the handle existing first.
''' </summary>
Public Class GroupListBox
    Inherits NiceListBox

    ' Events
    Public Event ItemDelete(ByVal sender As GroupListBox, ByVal e As ItemFeedbackEventArgs)
    ''' <summary>
    ''' Shadows the base event so subscribers only hear about item rows: _ItemDoubleClick filters
    ''' out header rows before raising it.
    ''' </summary>
    Public Shadows Event ItemDoubleClick(sender As GroupListBox, e As ItemDoubleClickEventArgs)
    Public Event ItemNameChanged(sender As GroupListBox, e As ItemNameChangedEventArgs)
    ''' <summary>
    ''' Raised before a header toggles; setting Cancel in a handler leaves the group's expansion
    ''' unchanged.
    ''' </summary>
    Public Event GroupHeaderClick(sender As GroupListBox, e As GroupHeaderClickEventArgs)
    Public Event StartItemEdit(ByVal sender As GroupListBox, ByVal e As ItemFeedbackEventArgs)
    Public Event DropItem(sender As GroupListBox, e As DropItemEventArgs)
    ''' <summary>
    ''' Raised from _MouseMove whenever the left button is held over a row; setting Cancel skips
    ''' DoDragDrop.
    ''' </summary>
    Public Event DragStart(sender As GroupListBox, e As DragStartEventArgs)
    Public Event GroupExpanded(sender As GroupListBox, e As EventArgs)
    Public Event GroupCollapsed(sender As GroupListBox, e As EventArgs)
    ''' <summary>
    ''' Describes where a compatible item landed. OnGroup is the header that owns the target row.
    ''' OnItem is Nothing when the drop hits a header directly, and both stay Nothing when the point
    ''' is over no row.
    ''' </summary>
    Public Class DropItemEventArgs
        Inherits EventArgs
        Private _Item As IGroupItem
        Public ReadOnly Property Item() As IGroupItem
            Get
                Return _Item
            End Get
        End Property
        Private _OnGroup As IGroup
        Public ReadOnly Property OnGroup() As IGroup
            Get
                Return _OnGroup
            End Get
        End Property
        Private _OnItem As IGroupItem
        Public ReadOnly Property OnItem() As IGroupItem
            Get
                Return _OnItem
            End Get
        End Property
        ''' <summary>
        ''' Raw row index from IndexFromPoint, header rows included; -1 when the drop point is over
        ''' no row.
        ''' </summary>
        Private _OnListIndex As Integer
        Public ReadOnly Property OnListIndex() As Integer
            Get
                Return _OnListIndex
            End Get
        End Property
        ''' <summary>
        ''' Offset in rows below the owning header, so the first item under a header is 1. It is -1
        ''' for a drop on a header or outside the rows. Example: header at row 3 and drop on row 5
        ''' gives 2.
        ''' </summary>
        Private _OnItemIndex As Integer
        Public ReadOnly Property OnItemIndex() As Integer
            Get
                Return _OnItemIndex
            End Get
        End Property
        Private _Cancel As Boolean
        Public Property Cancel() As Boolean
            Get
                Return _Cancel
            End Get
            Set(ByVal value As Boolean)
                _Cancel = value
            End Set
        End Property
        ''' <summary>
        ''' True only when the dropped object is the very instance this control started dragging,
        ''' which marks a move within the same list.
        ''' </summary>
        Private _Internal As Boolean
        Public ReadOnly Property Internal() As Boolean
            Get
                Return _Internal
            End Get
        End Property
        Friend Sub New(ByVal Item As IGroupItem, ByVal OnItem As IGroupItem, ByVal OnGroup As IGroup, ByVal OnListIndex As Integer, ByVal OnItemIndex As Integer, ByVal Cancel As Boolean, ByVal Internal As Boolean)
            _Item = Item
            _OnItem = OnItem
            _OnGroup = OnGroup
            _OnListIndex = OnListIndex
            _OnItemIndex = OnItemIndex
            Me.Cancel = Cancel
            _Internal = Internal
        End Sub
    End Class
    Public Class DragStartEventArgs
        Inherits EventArgs
        Private _Item As IGroupItem
        Public ReadOnly Property Item() As IGroupItem
            Get
                Return _Item
            End Get
        End Property
        Private _Cancel As Boolean
        Public Property Cancel() As Boolean
            Get
                Return _Cancel
            End Get
            Set(ByVal value As Boolean)
                _Cancel = value
            End Set
        End Property
        Public Sub New(ByVal Item As IGroupItem, ByVal Cancel As Boolean)
            _Item = Item
            Me.Cancel = Cancel
        End Sub
    End Class
    ''' <summary>
    ''' Used for StartItemEdit; a subscriber setting Cancel stops the TextBox from appearing, and
    ''' the edit item is cleared.
    ''' </summary>
    Public Class ItemFeedbackEventArgs
        Inherits EventArgs
        Private _Item As IGroupItem
        Public ReadOnly Property Item() As IGroupItem
            Get
                Return _Item
            End Get
        End Property
        Private _Cancel As Boolean
        Public Property Cancel() As Boolean
            Get
                Return _Cancel
            End Get
            Set(ByVal value As Boolean)
                _Cancel = value
            End Set
        End Property
        Public Sub New(ByVal Item As IGroupItem, ByVal Cancel As Boolean)
            _Item = Item
            Me.Cancel = Cancel
        End Sub

    End Class

    ''' <summary>
    ''' Index is the row in the flat list, counting header rows, not the position inside the group.
    ''' </summary>
    Public Class ItemDoubleClickEventArgs
        Inherits EventArgs

        Private _Item As IGroupItem
        Private _Index As Integer

        Public ReadOnly Property Item() As IGroupItem
            Get
                Return _Item
            End Get
        End Property
        Public ReadOnly Property Index() As Integer
            Get
                Return _Index
            End Get
        End Property
        Public Sub New(ByVal Item As IGroupItem, ByVal Index As Integer)
            _Item = Item
            _Index = Index
        End Sub
    End Class

    Public Class ItemNameChangedEventArgs
        Inherits EventArgs

        Private _Item As IGroupItem

        Public ReadOnly Property Item() As IGroupItem
            Get
                Return _Item
            End Get
        End Property
        Public Sub New(ByVal Item As IGroupItem)
            _Item = Item
        End Sub
    End Class

    Public Class GroupHeaderClickEventArgs
        Private _Group As IGroup
        Public ReadOnly Property Group() As IGroup
            Get
                Return _Group
            End Get
        End Property
        Private _Cancel As Boolean
        Public Property Cancel() As Boolean
            Get
                Return _Cancel
            End Get
            Set(ByVal value As Boolean)
                _Cancel = value
            End Set
        End Property
        Public Sub New(ByVal Group As IGroup, ByVal Cancel As Boolean)
            _Group = Group
            Me.Cancel = Cancel
        End Sub
    End Class

    ''' <summary>
    ''' WithEvents is what lets the collection's change events insert, remove and repaint rows; the
    ''' row layout is only kept current through those handlers.
    ''' </summary>
    Private WithEvents mcGroups As GroupCollection
    ''' <summary>
    ''' VB Collection keyed by the group GUID string and holding a Boolean; a group with no entry
    ''' reads as collapsed.
    ''' </summary>
    Private mcExpanded As Collection

    ''' <summary>
    ''' Non-Nothing only during the blocking DoDragDrop call in _MouseMove. GiveFeedback, DragOver
    ''' and DragDrop use it to tell a drag that began in this control from one coming from
    ''' elsewhere.
    ''' </summary>
    Private moDragDropItem As IGroupItem
    ''' <summary>
    ''' Item under the pointer at the last right-button press, or Nothing if the press was below the
    ''' rows; cleared after a context menu item is clicked.
    ''' </summary>
    Private moContextMenuItem As IGroupItem
    ''' <summary>
    ''' Bold copy of the control font used for header labels; rebuilt in OnFontChanged so it follows
    ''' font changes.
    ''' </summary>
    Private mfGroupLabels As Font
    ''' <summary>
    ''' When True, item rows are placed by binary search on Name within their group; otherwise they
    ''' follow the group's enumeration order.
    ''' </summary>
    Private mbSorted As Boolean

#Region " Properties "
    ''' <summary>
    ''' Checked in _MouseMove before a drag can start.
    ''' </summary>
    Private mbAllowDrag As Boolean
    Public Property AllowDrag() As Boolean
        Get
            Return mbAllowDrag
        End Get
        Set(ByVal value As Boolean)

            mbAllowDrag = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows the base flag, which the constructor forces to True so drag events always arrive.
    ''' This flag only decides whether DragOver sets an effect and whether DragDrop raises DropItem.
    ''' </summary>
    Private mbAllowDrop As Boolean
    Public Shadows Property AllowDrop() As Boolean
        Get
            Return mbAllowDrop
        End Get
        Set(ByVal value As Boolean)

            mbAllowDrop = value
        End Set
    End Property

    Public Property Sorted() As Boolean
        Get
            Return mbSorted
        End Get
        Set(ByVal value As Boolean)
            ' Rebuilds the rows of every group, collapsed ones too, so they follow the new order.
            If Not value = mbSorted Then
                mbSorted = value

                ' go through the groups and re apply the items
                For Each oGroup As IGroup In mcGroups
                    ' The group's rows are removed before AddItems runs because AddItems inserts
                    ' relative to the header row and would otherwise duplicate the existing rows.
                    Me.RemoveItems(oGroup)
                    Me.AddItems(oGroup)
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Adding or removing groups here adds or removes header rows through
    ''' mcGroups_GroupCollectionChanged.
    ''' </summary>
    Public ReadOnly Property Groups() As GroupCollection
        Get
            Return mcGroups
        End Get
    End Property

    ''' <summary>
    ''' Passes through to the base selection, typed as IGroupItem; OnSelectedIndexChanging keeps
    ''' header rows from being selected.
    ''' </summary>
    Public Shadows Property SelectedItem As IGroupItem
        Get
            Return MyBase.SelectedItem
        End Get
        Set(value As IGroupItem)
            MyBase.SelectedItem = value
        End Set
    End Property

    Public ReadOnly Property ContextMenuItem() As IGroupItem
        Get
            Return Me.moContextMenuItem
        End Get
    End Property

    Private miHeaderHeight As Integer
    ''' <summary>
    ''' Zero or negative values are ignored and keep the previous height, which starts at 25 from
    ''' the constructor. Header rows get this height in OnMeasureItem.
    ''' </summary>
    Public Property HeaderHeight() As Integer


        Get
            Return miHeaderHeight
        End Get

        Set(ByVal Value As Integer)
            If Value > 0 Then
                miHeaderHeight = Value
                Refresh()
            End If
        End Set
    End Property

    Private mbExpandable As Boolean
    ''' <summary>
    ''' Turning this on expands every group, and each assignment raises GroupExpanded. Turning it
    ''' off keeps the stored flags, but OnMeasureItem and OnDrawItem then ignore them, so every item
    ''' shows at full height and headers draw in the normal state.
    ''' </summary>
    Public Property Expandable() As Boolean
        Get
            Return mbExpandable
        End Get
        Set(ByVal value As Boolean)
            mbExpandable = value
            If mbExpandable Then
                For Each oGroup As IGroup In mcGroups
                    Me(oGroup) = True
                Next
            End If
            Me.Refresh()

        End Set
    End Property

    ''' <summary>
    ''' Default property, so Me(group) reads or sets expansion. Lookup is by the group's GUID
    ''' string, so two group objects with the same GUID share one state.
    ''' </summary>
    Default Public Property Expanded(ByVal Group As IGroup) As Boolean
        Get
            If mcExpanded.Contains(Group.GUID.ToString) Then
                ' Collection.Item returns Object; the stored Boolean is converted back on return.
                Return mcExpanded.Item(Group.GUID.ToString)
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If mcExpanded.Contains(Group.GUID.ToString) Then
                ' A VB Collection cannot overwrite a key and Add with an existing key fails, so
                ' any old entry is removed first.
                mcExpanded.Remove(Group.GUID.ToString)
            End If
            mcExpanded.Add(value, Group.GUID.ToString)
            ' Heights depend on the expanded flag, so they must be re-measured and redrawn. Both
            ' events fire even if the value did not change, and they do not say which group changed.
            ClearCache()
            SetContentSize()
            Invalidate()
            If value Then
                RaiseEvent GroupExpanded(Me, EventArgs.Empty)
            Else
                RaiseEvent GroupCollapsed(Me, EventArgs.Empty)
            End If
        End Set

    End Property

    ''' <summary>
    ''' Resolves an item to its owning group through the collection rather than by scanning list
    ''' rows.
    ''' </summary>
    Public ReadOnly Property ItemGroup(ByVal Item As IGroupItem) As IGroup
        Get
            Return mcGroups.GroupOf(Item)
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Keeps header rows in step with the group collection. A new group's header is appended at the
    ''' end of Items, followed by its items, whatever its position in the collection.
    ''' </summary>
    Private Sub mcGroups_GroupCollectionChanged(ByVal sender As GroupCollection, ByVal e As GroupCollection.GroupCollectionChangedEventArgs) Handles mcGroups.GroupCollectionChanged
        Select Case e.ChangeType
            Case GroupCollection.GroupCollectionChangedEventArgs.GroupItemChangeType.ItemAdded
                Me.Items.Add(e.Group)
                Me.AddItems(e.Group)

            Case GroupCollection.GroupCollectionChangedEventArgs.GroupItemChangeType.ItemRemoved
                ' The item rows must go before the header, because RemoveItems finds the range by
                ' the header's index.
                Me.RemoveItems(e.Group)
                Me.Items.Remove(e.Group)
                ' Drops the stored state, so a group with this GUID that is added later starts
                ' collapsed.
                If mcExpanded.Contains(e.Group.GUID.ToString) Then
                    mcExpanded.Remove(e.Group.GUID.ToString)
                End If

            Case GroupCollection.GroupCollectionChangedEventArgs.GroupItemChangeType.ItemChanged
                Me.InvalidateItem(Items.IndexOf(e.Group))

            ' Removes every row, but mcExpanded is not touched, so groups re-added with the same
            ' GUIDs keep their earlier expansion.
            Case GroupCollection.GroupCollectionChangedEventArgs.GroupItemChangeType.ListCleared
                Me.Items.Clear()

        End Select

    End Sub

    ''' <summary>
    ''' Keeps item rows in step with changes inside one group. iIndex is taken before any change,
    ''' while the item's row still exists.
    ''' </summary>
    Private Sub mcGroups_GroupCollectionItemsChanged(ByVal sender As GroupCollection, ByVal e As GroupCollection.GroupCollectionItemsChangedEventArgs) Handles mcGroups.GroupCollectionItemsChanged

        ' pre calculate the index
        Dim iIndex As Integer = Me.Items.IndexOf(e.Item)


        ' The header is repainted because its label shows the item count.
        If e.ChangeType = GroupCollection.GroupCollectionChangedEventArgs.GroupItemChangeType.ItemAdded Then
            ' item added to group
            Me.InvalidateItem(Me.Items.IndexOf(e.Group))
            ' Relies on Group.Count already including the new item. Example: with the header at
            ' row 4 and a count of 3, the unsorted insert lands at row 7, after the rows at 5 and
            ' 6.
            AddItem(e.Group, e.Item)

        ElseIf e.ChangeType = GroupCollection.GroupCollectionChangedEventArgs.GroupItemChangeType.ListCleared Then
            ' group cleared
            Me.RemoveItems(e.Group)
        ElseIf Not e.Item Is Nothing Then
            Select Case e.ChangeType
                Case GroupCollection.GroupCollectionChangedEventArgs.GroupItemChangeType.ItemRemoved
                    ' item removed from group
                    Me.InvalidateItem(Me.Items.IndexOf(e.Group))
                    Me.Items.Remove(e.Item)
                Case GroupCollection.GroupCollectionChangedEventArgs.GroupItemChangeType.ItemChanged
                    ' Dropping the item's cached icons makes the next paint rebuild them from the
                    ' changed item.
                    Me.RemoveFromCache(e.Item)
                    Me.InvalidateItem(iIndex)

            End Select
        End If

    End Sub
    ''' <summary>
    ''' The fields are set before InitializeComponent. mcExpanded starts empty, so every group
    ''' starts collapsed until something sets it.
    ''' </summary>
    Public Sub New()
        mcGroups = New GroupCollection
        mcExpanded = New Collection

        moDragDropItem = Nothing
        moContextMenuItem = Nothing
        mbAllowDrag = True
        mbAllowDrop = True
        mbExpandable = True
        mbTextBackground = New SolidBrush(Color.FromArgb(192, 192, 192, 192))
        mdIconCache = New Dictionary(Of String, Bitmap)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.DrawMode = DrawMode.OwnerDrawVariable
        ' Base drop support is always on; the shadowed AllowDrop decides what a drop does.
        MyBase.AllowDrop = True
        Me.HeaderHeight = 25
        ' Item rows are 48 pixels high unless changed; the same height sizes the drag cursor image
        ' in _GiveFeedback.
        Me.ItemHeight = 48
        Me.DisplayMember = "Name"
        Me.mfGroupLabels = New Font(Me.Font.FontFamily, Me.Font.Size, FontStyle.Bold)
        Me.DoubleBuffered = True
    End Sub

#Region " Contextmenu "
    Protected Overrides Sub OnSelectedIndexChanging(ByVal e As CancelItemEventArgs)
        MyBase.OnSelectedIndexChanging(e)
        ' Group headers can never become selected. This runs after the base call, and keeps a
        ' subscriber's cancel.
        e.Cancel = e.Cancel Or mcGroups.Contains(CType(e.Item, IGroupItem))
    End Sub

    ''' <summary>
    ''' A Popup handler is attached every time a menu is assigned. The handler ignores any sender
    ''' that is not the current menu, so menus replaced earlier do nothing.
    ''' </summary>
    Protected Overrides Sub OnContextMenuChanged(ByVal e As EventArgs)
        If Not ContextMenu Is Nothing Then
            AddHandler ContextMenu.Popup, AddressOf _ContextMenuOpening
        End If

        MyBase.OnContextMenuChanged(e)
    End Sub

    Protected Overrides Sub OnContextMenuStripChanged(e As EventArgs)
        If Not ContextMenuStrip Is Nothing Then
            AddHandler ContextMenuStrip.Opening, AddressOf _ContextMenuStripOpening
        End If

        MyBase.OnContextMenuStripChanged(e)
    End Sub

    ''' <summary>
    ''' Runs on every popup, so leaf items added to the menu since the last popup also get the click
    ''' handler.
    ''' </summary>
    Private Sub _ContextMenuOpening(ByVal sender As Object, ByVal e As EventArgs)
        If sender Is ContextMenu Then
            AddContextMenuItems(ContextMenu.MenuItems)
        End If
    End Sub
    Private Sub _ContextMenuStripOpening(sender As Object, e As EventArgs)
        If sender Is Me.ContextMenuStrip Then
            AddContextMenuStripItems(Me.ContextMenuStrip)
        End If
    End Sub

    ''' <summary>
    ''' Walks submenus recursively and hooks only leaf ToolStripMenuItems; separators and other
    ''' ToolStripItem kinds are skipped.
    ''' </summary>
    Private Sub AddContextMenuStripItems(Menu As ToolStripDropDown)
        For Each mi As ToolStripItem In Menu.Items
            If TypeOf mi Is ToolStripMenuItem Then
                Dim smi As ToolStripMenuItem = CType(mi, ToolStripMenuItem)
                If smi.HasDropDownItems Then
                    AddContextMenuStripItems(smi.DropDown)
                Else
                    ' Removing before adding keeps exactly one subscription per item. It also
                    ' moves this handler to the end of the click's invocation list, so handlers
                    ' attached earlier can still read ContextMenuItem before it is cleared.
                    RemoveHandler smi.Click, AddressOf _ContextMenuClicked
                    AddHandler smi.Click, AddressOf _ContextMenuClicked
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same walk for the classic Menu API: parent items are recursed into, and leaves get exactly
    ''' one click subscription.
    ''' </summary>
    Private Sub AddContextMenuItems(ByVal MenuItems As Menu.MenuItemCollection)
        For Each mi As MenuItem In MenuItems
            If mi.IsParent Then
                AddContextMenuItems(mi.MenuItems)
            Else
                RemoveHandler mi.Click, AddressOf _ContextMenuClicked
                AddHandler mi.Click, AddressOf _ContextMenuClicked
            End If
        Next
    End Sub

    ''' <summary>
    ''' Pending messages are processed before ContextMenuItem is cleared.
    ''' </summary>
    Private Sub _ContextMenuClicked(ByVal sender As Object, ByVal e As EventArgs)
        Application.DoEvents()
        Me.moContextMenuItem = Nothing
    End Sub
#End Region

    ''' <summary>
    ''' Re-entrancy guard: a draw request that arrives while an item is being drawn is skipped
    ''' instead of nested.
    ''' </summary>
    Dim bDrawing As Boolean
    ''' <summary>
    ''' Header rows are painted by hand with an arrow and a label; item rows use the event's
    ''' background, a cached icon, a checkbox and text.
    ''' </summary>
    Protected Friend Overrides Sub OnDrawItem(e As DrawNiceItemEventArgs)
        If Not bDrawing Then
            bDrawing = True
            Dim oBrush As Brush

            Dim oBounds As Rectangle = e.Bounds
            Dim oState As ControlState = e.ItemState
            Dim oItem As IGroupItem = CType(e.Item, IGroupItem)
            If mcGroups.Contains(oItem) Then
                ' Group
                Dim fEnabled As Boolean = Enabled
                Dim oGroup As IGroup = oItem

                ' Header state: when the list is not expandable, hover and selection looks are
                ' dropped; an empty group is drawn disabled; an expanded group is drawn as
                ' selected.
                If Not Expandable Then
                    oState = ControlState.Normal
                ElseIf oGroup.Count = 0 Then
                    ' dont allow expansion of 0 item groups.
                    fEnabled = False
                ElseIf Me(oGroup) Then
                    oState = oState Or ControlState.Selected
                End If

                oBrush = CreateBrush(ControlType.Button, ColorType.Background, oBounds, fEnabled, oState)
                e.Graphics.FillRectangle(oBrush, oBounds)
                oBrush.Dispose()
                oBrush = CreateBrush(ControlType.Button, ColorType.Foreground, oBounds, fEnabled, oState)

                ' The arrow takes the left 20 pixels and the label is shifted past it. StartEdit
                ' applies the same 20-pixel shift so the TextBox lines up with the label.
                If mbExpandable Then
                    e.Graphics.DrawString(Me.GetGroupArrow(oGroup), SymbolFont, oBrush, oBounds, StringHelper.DefaultStringFormat)
                    oBounds.X += 20
                    oBounds.Width -= 20
                End If
                ' The label is the name plus the item count, e.g. a group named Tasks with three
                ' items shows "Tasks (3)".
                e.Graphics.DrawString(oGroup.Name & " (" & (oGroup.Count) & ")", mfGroupLabels, oBrush, oBounds, StringHelper.DefaultStringFormat)
                oBrush.Dispose()
            Else
                e.DrawBackground()
                ' The brush is built for a rectangle at the origin because the icon bitmap is
                ' drawn in its own coordinates and only then placed at the row's location.
                Dim oIconBounds As New Rectangle(0, 0, oBounds.Width, oBounds.Height)

                oBrush = CreateBrush(ControlType.Item, ColorType.Foreground2, oIconBounds, Me.Enabled, oState)
                ' GetIcon caches by GUID, size and brush key, and the cache owns the bitmap, so it
                ' is not disposed here.
                e.Graphics.DrawImage(Me.GetIcon(oItem, oBounds.Width, oBounds.Height, oBrush), oBounds.Location)
                oBrush.Dispose()


                e.DrawCheckBox()
                e.DrawText()

            End If
            bDrawing = False
        End If
    End Sub

    ''' <summary>
    ''' F2 starts a rename of the selected row, header or item alike.
    ''' </summary>
    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.F2 Then
            ' A zero-height rectangle means the row is hidden inside a collapsed group, so no edit
            ' box is shown there.
            If Me.SelectedIndex > -1 And Me.GetItemRectangle(Me.SelectedIndex).Height > 0 Then
                Me.StartEdit()
            End If
        End If

        MyBase.OnKeyUp(e)
    End Sub

    Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
        MyBase.OnFontChanged(e)

        mfGroupLabels = New Font(Font.FontFamily, Font.Size, FontStyle.Bold)

        ' redraw the control
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Three heights: a header gets HeaderHeight; an item in a collapsed group gets 0 while the
    ''' list is expandable; any other row gets ItemHeight. Any exception, such as a failed group
    ''' lookup, leaves e.ItemHeight unchanged.
    ''' </summary>
    Protected Overrides Sub OnMeasureItem(ByVal e As MeasureNiceItemEventArgs)
        Try
            If mcGroups.Contains(CType(e.Item, IGroupItem)) Then
                e.ItemHeight = Me.HeaderHeight
            ElseIf Not Me(mcGroups.GroupOf(CType(e.Item, IGroupItem))) And Me.Expandable Then
                e.ItemHeight = 0
            Else
                e.ItemHeight = Me.ItemHeight
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Icon bitmaps are sized from the row width, so all cached ones are disposed before the layout
    ''' changes.
    ''' </summary>
    Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
        ClearIconCache()
        MyBase.OnSizeChanged(e)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Leaving the control discards any rename in progress.
    ''' </summary>
    Protected Overrides Sub OnLeave(ByVal e As EventArgs)
        Me.EndEdit(False)
        MyBase.OnLeave(e)
    End Sub

    ''' <summary>
    ''' Passed to CursorHelper.CreateCursor as the offsets of the drag cursor.
    ''' </summary>
    Private miOffsetX As Integer
    Private miOffsetY As Integer
    ''' <summary>
    ''' Item being renamed; Nothing whenever no edit box is shown.
    ''' </summary>
    Private moEditItem As IGroupItem
    ''' <summary>
    ''' Created once in HandleCreated and added as a child control; hidden when no edit is running.
    ''' </summary>
    Private WithEvents mtxtEdit As TextBox
    ' QUICK EDIT
    Private WithEvents mtmrOpenGroup As Timer

    Private mbTextBackground As Brush
    ''' <summary>
    ''' Owns the icon bitmaps drawn for item rows. Keys are GUID, width, height and brush key joined
    ''' by dots.
    ''' </summary>
    Private mdIconCache As Dictionary(Of String, Bitmap)
#Region " Mouse Events "
    ''' <summary>
    ''' A header click raises GroupHeaderClick first, then toggles expansion unless cancelled or the
    ''' list is not expandable. Clicks on item rows are left to the base class.
    ''' </summary>
    Private Sub _ItemClick(ByVal sender As Object, ByVal e As MouseItemEventArgs) Handles Me.ItemClick
        ' get the item that was clicked
        If mcGroups.Contains(CType(e.Item, IGroupItem)) Then
            Dim val As IGroup = CType(e.Item, IGroup)

            Dim e2 As New GroupHeaderClickEventArgs(val, False)
            RaiseEvent GroupHeaderClick(Me, e2)

            If Not e2.Cancel And mbExpandable Then
                Me(val) = Not Me(val)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Raises the shadowed ItemDoubleClick only for item rows.
    ''' </summary>
    Private Sub _ItemDoubleClick(sender As Object, e As NiceListBox.MouseItemEventArgs) Handles MyBase.ItemDoubleClick
        ' check that the item isnt a group
        If Not mcGroups.Contains(CType(e.Item, IGroupItem)) Then
            RaiseEvent ItemDoubleClick(Me, New ItemDoubleClickEventArgs(CType(e.Item, IGroupItem), e.Index))
        End If

    End Sub

    ''' <summary>
    ''' Any mouse press discards a rename in progress; a right press also records the row under the
    ''' pointer for the context menu.
    ''' </summary>
    Private Sub _MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
        EndEdit(False)

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' ItemFromPoint gives Nothing for a press in the empty area below the last row.
            Me.moContextMenuItem = Me.ItemFromPoint(e.Location)
        End If

    End Sub

    ''' <summary>
    ''' A drag starts on any move with the left button held over a row, header rows included, since
    ''' nothing here excludes groups.
    ''' </summary>
    Private Sub _MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
        Dim iIndex As Integer = Me.IndexFromPoint(e.Location)
        If e.Button = MouseButtons.Left And Me.mbAllowDrag And iIndex > -1 Then
            moDragDropItem = CType(Me.Items.Item(iIndex), IGroupItem)

            Dim args As New DragStartEventArgs(moDragDropItem, False)
            RaiseEvent DragStart(Me, args)
            If Not args.Cancel Then
                Dim oDO As New DataObject
                ' The format name is the runtime type's full name; receivers use
                ' GetCompatibleItem, which checks every format for an IGroupItem, so the exact
                ' name does not need to be known.
                oDO.SetData(moDragDropItem.GetType.FullName, moDragDropItem)
                ' DoDragDrop blocks until the drag ends, which keeps moDragDropItem set for the
                ' whole drag and clears it right after.
                Me.DoDragDrop(oDO, DragDropEffects.All)
            End If
            moDragDropItem = Nothing

        End If
    End Sub

#End Region

#Region " Drag Drop "

    ''' <summary>
    ''' Only for drags started here: replaces the default cursor with one built from the item's
    ''' icon, over a no-drop or default base cursor.
    ''' </summary>
    Private Sub _GiveFeedback(ByVal sender As Object, ByVal e As GiveFeedbackEventArgs) Handles Me.GiveFeedback
        'This handler changes the cursor that is displayed with every drag
        If e.UseDefaultCursors And Not moDragDropItem Is Nothing Then
            e.UseDefaultCursors = False
            Dim oDefaultCursor As Cursor
            ' Only None maps to the no-drop cursor; Move, Copy or any other effect uses the
            ' default arrow.
            Select Case e.Effect
                Case DragDropEffects.None
                    oDefaultCursor = Cursors.No
                Case Else
                    oDefaultCursor = Cursors.Default

            End Select
            Cursor.Current = CursorHelper.CreateCursor(oDefaultCursor, Me.moDragDropItem.GetIcon(Me.ClientRectangle.Width, Me.ItemHeight, Me.GetItemForeground(moDragDropItem, New Rectangle(0, 0, Me.ClientRectangle.Width, Me.ItemHeight))), miOffsetX, miOffsetY)
        End If
    End Sub

    ''' <summary>
    ''' Leaves the effect unset when drops are off or no IGroupItem is found. It picks Move for
    ''' drags started here and Copy for others, and arms the open-group timer while a header is
    ''' under the pointer.
    ''' </summary>
    Private Sub _DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles Me.DragOver
        Dim iCurrItem As Integer
        Dim oItem As IGroupItem = Me.GetCompatibleItem(e)
        If mbAllowDrop And Not oItem Is Nothing Then
            If Not moDragDropItem Is Nothing Then
                ' When dragging into it's own list box it is a move
                e.Effect = DragDropEffects.Move Or DragDropEffects.Scroll
            Else
                ' When dragging into another list box it is a copy
                e.Effect = DragDropEffects.Copy
            End If
            ' DragEventArgs gives screen coordinates, so they are converted to client coordinates
            ' before the hit test.
            iCurrItem = Me.IndexFromPoint(Me.PointToClient(New Point(e.X, e.Y)))
            If iCurrItem > -1 Then
                If mcGroups.Contains(CType(Items(iCurrItem), IGroupItem)) Then
                    ' A running timer is not re-armed, so it keeps the first header's tag.
                    ' Example: hover header A, then reach header B within 750 ms, and A is the one
                    ' toggled. Moving over an item row or empty space stops the timer.
                    If Not mtmrOpenGroup.Enabled Then
                        mtmrOpenGroup.Interval = 750
                        mtmrOpenGroup.Tag = Items(iCurrItem)
                        mtmrOpenGroup.Enabled = True
                    End If
                Else
                    mtmrOpenGroup.Enabled = False
                End If
            Else
                mtmrOpenGroup.Enabled = False
            End If
        End If


    End Sub

    ''' <summary>
    ''' Works out the target header and offset from the drop point, then raises DropItem; the
    ''' control does not read Cancel and does not move any row itself.
    ''' </summary>
    Private Sub _DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles Me.DragDrop
        Dim oItem As IGroupItem = Me.GetCompatibleItem(e)

        If mbAllowDrop And Not oItem Is Nothing Then
            Dim iOnListIndex As Integer = IndexFromPoint(PointToClient(New Point(e.X, e.Y)))
            Dim iOnItemIndex As Integer = -1
            Dim oOnItem As IGroupItem = Nothing
            Dim oOnGroup As IGroup = Nothing


            If iOnListIndex > -1 Then
                oOnItem = CType(Items(iOnListIndex), IGroupItem)

                ' A drop on a header sets OnGroup, clears OnItem and leaves OnItemIndex at -1.
                If mcGroups.Contains(oOnItem) Then
                    oOnGroup = oOnItem
                    oOnItem = Nothing
                Else
                    ' Walks upward to the nearest header row. Every item row has a header above it
                    ' because items are only inserted after their group's header.
                    Dim i As Integer = iOnListIndex - 1
                    Do
                        If mcGroups.Contains(CType(Items(i), IGroupItem)) Then
                            oOnGroup = CType(Items(i), IGroup)
                            ' Example: header at row 2 and drop on row 5 gives an item index of 3.
                            iOnItemIndex = iOnListIndex - i
                            Exit Do
                        End If
                        i -= 1
                    Loop
                End If
            End If

            Dim bInternal As Boolean = False
            ' Reference identity, not Equals: an object that arrives from another list is external
            ' even if it equals the local drag item.
            If Not moDragDropItem Is Nothing AndAlso moDragDropItem Is oItem Then
                bInternal = True
            End If

            Dim args As DropItemEventArgs = New DropItemEventArgs(oItem, oOnItem, oOnGroup, iOnListIndex, iOnItemIndex, False, bInternal)
            RaiseEvent DropItem(Me, args)
        End If
    End Sub

#End Region

#Region " Draw Functions "

    ''' <summary>
    ''' Returns characters drawn with SymbolFont: "6" when expanded, "4" when collapsed, and a space
    ''' for an empty group so no arrow shows.
    ''' </summary>
    Private Function GetGroupArrow(ByVal Group As IGroup) As String

        If Group.Count = 0 Then
            Return " "
        ElseIf Me(Group) Then
            Return "6"
        Else
            Return "4"
        End If
    End Function

    ''' <summary>
    ''' State is built from flags: hovering adds MouseDown while the left button is held and
    ''' MouseOver otherwise, and the selected item adds Selected.
    ''' </summary>
    Private Function GetItemBackground(ByVal Item As IGroupItem, ByVal Bounds As Rectangle) As Brush
        Dim bEnabled As Boolean = True
        Dim oState As ControlState = ControlState.Normal

        If Not Enabled Then bEnabled = False
        If Item.Equals(MouseOverItem) Then
            If Control.MouseButtons = Windows.Forms.MouseButtons.Left Then
                oState = oState Or ControlState.MouseDown
            Else
                oState = oState Or ControlState.MouseOver
            End If
        End If
        If Item Is Me.SelectedItem Then oState = oState Or ControlState.Selected

        Return CreateBrush(ControlType.Item, ColorType.Background, Bounds, bEnabled, oState)

    End Function

    ''' <summary>
    ''' Same state rules as the background, plus Focus when the selected item's control has focus;
    ''' also builds the drag cursor's icon brush.
    ''' </summary>
    Private Function GetItemForeground(ByVal Item As IGroupItem, ByVal Bounds As Rectangle) As Brush
        Dim bEnabled As Boolean = True
        Dim oState As ControlState = ControlState.Normal

        If Not Enabled Then bEnabled = False
        If Item.Equals(MouseOverItem) Then
            If Control.MouseButtons = Windows.Forms.MouseButtons.Left Then
                oState = oState Or ControlState.MouseDown
            Else
                oState = oState Or ControlState.MouseOver
            End If
        End If
        If Item Is Me.SelectedItem Then
            oState = oState Or ControlState.Selected
            If Me.Focused Then
                oState = oState Or ControlState.Focus
            End If
        End If

        Return CreateBrush(ControlType.Item, ColorType.Foreground, Bounds, bEnabled, oState)

    End Function

#End Region

#Region " Refresh Functions "

    ''' <summary>
    ''' Index -1 and indexes past the end are ignored, so callers can pass IndexOf results for rows
    ''' that are absent.
    ''' </summary>
    Private Sub InvalidateItem(ByVal Index As Integer)
        If Not Me.IsDisposed Then
            If Not (Index = -1 Or Index >= Me.Items.Count) Then
                Me.Invalidate(Me.GetItemRectangle(Index))
            End If
        End If
    End Sub

    Private Sub InvalidateItems(ByVal ParamArray Indices() As Integer)
        Dim i As Integer
        For Each i In Indices
            Me.InvalidateItem(i)
        Next
    End Sub

    ''' <summary>
    ''' Deletes the rows after a header up to the next header or the end of the list; the header row
    ''' itself stays.
    ''' </summary>
    Private Sub RemoveItems(ByVal Group As IGroup)
        Dim iGroupIndex As Integer = Me.Items.IndexOf(Group)

        Me.BeginUpdate()

        Dim i As Integer = iGroupIndex + 1

        ' Count is read again on every pass because RemoveAt shifts the next row into position i.
        Do While i < Me.Items.Count

            If mcGroups.Contains(CType(Items(i), IGroupItem)) Then
                Exit Do

            End If

            Me.Items.RemoveAt(i)
        Loop
        Me.EndUpdate()
    End Sub

    ''' <summary>
    ''' Replace this method to add items to the list from the group.
    ''' </summary>
    ''' <param name="Group">The group to add the items to the list from.</param>
    ''' <remarks></remarks>
    Private Sub AddItems(ByVal Group As IGroup)
        Dim iGroupIndex As Integer = Me.Items.IndexOf(Group)

        BeginUpdate()

        ' Each item is placed by binary search among the i rows already inserted for this group,
        ' so the group comes out ordered by Name whatever its enumeration order.
        If mbSorted Then
            Dim i As Integer = 0
            For Each oItem As IGroupItem In Group
                Me.InsertItem(oItem, iGroupIndex + 1, i)
                i += 1
            Next

        Else
            ' Items go directly after the header in enumeration order, each one row below the
            ' last.
            For Each oItem As IGroupItem In Group
                iGroupIndex += 1
                If Not oItem Is Nothing Then
                    Me.Items.Insert(iGroupIndex, oItem)
                End If
            Next
        End If

        EndUpdate()
    End Sub

    Private Sub AddItem(ByVal Group As IGroup, ByVal Item As IGroupItem)
        Dim iGroupIndex As Integer = Me.Items.IndexOf(Group)
        If mbSorted Then
            ' Group.Count already includes the new item, so Count - 1 is the number of sorted rows
            ' already under the header.
            Me.InsertItem(Item, iGroupIndex + 1, Group.Count - 1)
        Else
            ' See the ItemAdded case above: the header index plus the new count places the row
            ' after the group's last existing row.
            Items.Insert(iGroupIndex + Group.Count, Item)
        End If
    End Sub

    ''' <summary>
    ''' Binary search over ItemCount rows starting at MinIndex, which must already be sorted by Name
    ''' under String.CompareTo. Returns the row used. Example: B,D,F,H at rows 5-8 and insert E:
    ''' check 7 (F), E is smaller so search (5,2); check 6 (D), E is larger so search (6,1); E is
    ''' larger than D, so it is inserted at 7.
    ''' </summary>
    Private Function InsertItem(ByVal Item As IGroupItem, ByVal MinIndex As Integer, ByVal ItemCount As Integer) As Integer
        If ItemCount = 0 Then
            Me.Items.Insert(MinIndex, Item)
            Return MinIndex
        ElseIf ItemCount = 1 Then
            Dim oItem As IGroupItem = Me.Items.Item(MinIndex)

            If Item.Name.CompareTo(oItem.Name) < 0 Then
                Me.Items.Insert(MinIndex, Item)
                Return MinIndex
            Else
                Me.Items.Insert(MinIndex + 1, Item)
                Return MinIndex + 1
            End If
        Else
            ' Find the midle index
            Dim iIndexToCheck As Integer = MinIndex + ItemCount \ 2
            Dim oItemAtIndex As IGroupItem = Me.Items.Item(iIndexToCheck)
            Dim sNewString As String = Item.Name
            Dim sAtIndexString As String = oItemAtIndex.Name
            If sNewString.CompareTo(sAtIndexString) < 0 Then
                Return InsertItem(Item, MinIndex, iIndexToCheck - MinIndex)
            ElseIf sNewString.CompareTo(sAtIndexString) > 0 Then
                ' The new range starts at the checked row itself, e.g. from (5,4) checking row 7
                ' it continues with (7,2), so one item is compared again.
                Return InsertItem(Item, iIndexToCheck, ItemCount - (iIndexToCheck - MinIndex))
            Else
                ' An equal name is inserted before the matching row.
                Me.Items.Insert(iIndexToCheck, Item)
                Return iIndexToCheck
            End If
        End If
    End Function

#End Region

#Region " Text Edit "

    ''' <summary>
    ''' Builds the edit TextBox and the open-group timer once; the Nothing checks stop a recreated
    ''' handle from adding a second TextBox. The TextBox is anchored left and right so its width
    ''' follows resizes.
    ''' </summary>
    Private Sub GroupListBox_HandleCreated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.HandleCreated
        If mtxtEdit Is Nothing Then
            mtxtEdit = New TextBox
            With Me.mtxtEdit
                .Left = 2
                .Width = Me.ClientRectangle.Width - 4
                .BorderStyle = BorderStyle.FixedSingle
                .Anchor = AnchorStyles.Left Or AnchorStyles.Right
                .Visible = False
                Me.Controls.Add(mtxtEdit)
            End With
        End If

        ' The 500 ms interval is replaced by 750 ms whenever DragOver arms the timer.
        If mtmrOpenGroup Is Nothing Then
            mtmrOpenGroup = New Timer
            With mtmrOpenGroup
                .Enabled = False
                .Interval = 500
            End With
        End If
    End Sub


    ''' <summary>
    ''' The item must be in Items, since its IndexOf result is used directly as a row index.
    ''' </summary>
    Public Overloads Sub StartEdit(ByVal Item As IGroupItem)
        Dim iIndex As Integer = Items.IndexOf(Item)
        StartEdit(iIndex)
    End Sub

    ''' <summary>
    ''' Only items whose CanSetName is True are edited, and StartItemEdit may cancel. The TextBox is
    ''' laid over the row and given focus with all its text selected.
    ''' </summary>
    Public Overloads Sub StartEdit(ByVal Index As Integer)

        moEditItem = CType(Items(Index), IGroupItem)

        If moEditItem.CanSetName Then
            Dim args As New ItemFeedbackEventArgs(moEditItem, False)
            RaiseEvent StartItemEdit(Me, args)
            If Not args.Cancel Then

                Dim oBounds As Rectangle = GetItemRectangle(Index)
                mtxtEdit.Left = oBounds.Left + 1
                mtxtEdit.Width = oBounds.Width - 2
                ' group
                If mcGroups.Contains(moEditItem) And mbExpandable Or Not mcGroups.Contains(moEditItem) And CheckBoxes Then
                    ' And binds tighter than Or: the 20-pixel shift applies to an expandable
                    ' header, clearing its arrow, or to an item while checkboxes are shown.
                    mtxtEdit.Left += 20
                    mtxtEdit.Width -= 20
                End If

                mtxtEdit.Text = moEditItem.Name
                ' Centres the box vertically. Example: a row at top 100 and 48 high with a
                ' 20-pixel box gives 100 + 24 - 10 = 114.
                mtxtEdit.Top = oBounds.Top + (oBounds.Height \ 2) - (mtxtEdit.Height \ 2)
                mtxtEdit.Visible = True
                mtxtEdit.Focus()
                mtxtEdit.SelectAll()
            Else
                moEditItem = Nothing

            End If

        Else
            moEditItem = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Needs a selected row; OnKeyUp checks SelectedIndex before calling it.
    ''' </summary>
    Public Overloads Sub StartEdit()
        StartEdit(Me.SelectedIndex)

    End Sub

    ''' <summary>
    ''' Does nothing unless an edit box is showing. When accepting, the name is set before
    ''' ItemNameChanged is raised, so subscribers see the new name. Focus then returns to the list.
    ''' </summary>
    Public Sub EndEdit(ByVal AcceptChanges As Boolean)
        If mtxtEdit.Visible Then
            If AcceptChanges Then
                moEditItem.Name = mtxtEdit.Text
                RaiseEvent ItemNameChanged(Me, New ItemNameChangedEventArgs(moEditItem))
            End If

            mtxtEdit.Visible = False
            moEditItem = Nothing
            Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter commits and Escape discards; other keys go to the TextBox as normal.
    ''' </summary>
    Private Sub mtxtEdit_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs) Handles mtxtEdit.PreviewKeyDown
        If e.KeyCode = Keys.Enter Then
            EndEdit(True)
        ElseIf e.KeyCode = Keys.Escape Then
            EndEdit(False)
        End If
    End Sub

#End Region

#Region " Quick Edit "
    ''' <summary>
    ''' Disabled before toggling, so each arming in DragOver toggles the tagged header at most once.
    ''' </summary>
    Private Sub mtmrOpenGroup_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mtmrOpenGroup.Tick
        mtmrOpenGroup.Enabled = False

        Dim oGroup As IGroup = CType(mtmrOpenGroup.Tag, IGroup)
        Me(oGroup) = Not Me(oGroup)
    End Sub


#End Region

#Region " Interface "
    ''' <summary>
    ''' Returns the first format whose data is an IGroupItem, or Nothing; GetFormats(True) also
    ''' lists formats the data can be converted to. DragOver and DragDrop both rely on it.
    ''' </summary>
    Public Function GetCompatibleItem(ByVal e As System.Windows.Forms.DragEventArgs) As IGroupItem
        ' Test each format type to see if we have a compatible item
        For Each sDataFormat As String In e.Data.GetFormats(True)
            If TypeOf e.Data.GetData(sDataFormat) Is IGroupItem Then
                Return CType(e.Data.GetData(sDataFormat), IGroupItem)
            End If
        Next
        Return Nothing
    End Function
#End Region

    Public Function ItemFromPoint(ByVal p As Point) As IGroupItem

        Dim iIndex As Integer = IndexFromPoint(p)
        If iIndex > -1 Then
            ' A hit whose row ends above the point counts as a miss, so empty space below the last
            ' row yields Nothing.
            If GetItemRectangle(iIndex).Bottom < p.Y Then
                iIndex = -1
            End If
        End If

        If iIndex = -1 Then
            Return Nothing
        Else
            Return CType(Items.Item(iIndex), IGroupItem)
        End If
    End Function

    ''' <summary>
    ''' Bitmaps are cached per item, size and brush, e.g. the same item at widths 200 and 210 gets
    ''' two entries. The cache owns every bitmap it returns.
    ''' </summary>
    Private Function GetIcon(ByVal Item As IGroupItem, ByVal Width As Integer, ByVal Height As Integer, ByVal ForeGroundBrush As Brush) As Bitmap
        Dim sKey As String = Item.GUID.ToString & "." & Width & "." & Height & "." & StringHelper.GetBrushKey(ForeGroundBrush)
        If Not mdIconCache.ContainsKey(sKey) Then
            ' Item.GetIcon is only called for a key not yet cached.
            mdIconCache.Add(sKey, Item.GetIcon(Width, Height, ForeGroundBrush))
        End If
        Return mdIconCache(sKey)

    End Function

    ''' <summary>
    ''' Disposes each cached bitmap before emptying the dictionary, since the cache is their only
    ''' owner.
    ''' </summary>
    Private Sub ClearIconCache()
        For Each oIcon As Bitmap In mdIconCache.Values
            oIcon.Dispose()
        Next
        mdIconCache.Clear()
    End Sub

    ''' <summary>
    ''' Removes every key that starts with the item's GUID, whatever the size or brush.
    ''' </summary>
    Private Sub RemoveFromCache(ByVal Item As IGroupItem)
        Dim oColl As Collection = New Collection

        ' Keys are collected first because removing from a Dictionary while enumerating its Keys
        ' throws.
        For Each sKey As String In mdIconCache.Keys
            If sKey.StartsWith(Item.GUID.ToString) Then
                oColl.Add(sKey)
            End If
        Next

        For Each s As String In oColl
            Me.mdIconCache.Remove(s)
        Next

    End Sub
End Class
