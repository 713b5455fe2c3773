' Shows a scrollable, owner-drawable list of arbitrary objects, with optional check boxes, locked
' rows and hover and press highlighting. Row positions are built lazily by
' GetItemRectangleAbsolute, which stacks each row under the one above and caches the result by
' index in unscrolled coordinates. GetItemRectangle turns those into client coordinates by
' subtracting the scroll bar value. Hit testing, mouse and key handlers and painting all work from
' these rectangles. Any change to the items, the size or the update state clears the caches and
' recomputes the content size, so that the scroll bar range and the content width stay consistent.
Imports System.ComponentModel
Public Class NiceListBox
    Inherits NiceControl

#Region "Events"

    Public Event HotItemChanged(sender As Object, e As ItemEventArgs)
    ''' <summary>
    ''' Raised before the selection moves; setting Cancel keeps the old selection and makes
    ''' SetSelectedIndex return False, which keyboard navigation relies on to try the next row.
    ''' </summary>
    Public Event SelectedIndexChanging(sender As Object, e As CancelItemEventArgs)
    Public Event SelectedIndexChanged(sender As Object, e As ItemEventArgs)
    Public Event ItemClick(sender As Object, e As MouseItemEventArgs)
    Public Event ItemDoubleClick(sender As Object, e As MouseItemEventArgs)
    ''' <summary>
    ''' MeasureItem and DrawItem are only raised when DrawMode is not Normal; in Normal mode rows
    ''' use ItemHeight and the built-in drawing.
    ''' </summary>
    Public Event MeasureItem(sender As Object, e As MeasureNiceItemEventArgs)
    Public Event DrawItem(sender As Object, e As DrawNiceItemEventArgs)
    Public Event CheckedItemsChanged(sender As Object, e As EventArgs)

#End Region

    Private WithEvents mVScroll As NiceVScrollBar

    ''' <summary>
    ''' CheckedItems holds check state only for items that do not implement ICheckableGroupItem;
    ''' those items carry their own Checked flag.
    ''' </summary>
    Private WithEvents mItems As CallbackList(Of Object)
    Private WithEvents mCheckedItems As CallbackList(Of Object)

    ''' <summary>
    ''' Items in this list cannot be selected or pressed, and they are painted with enabled set to
    ''' False.
    ''' </summary>
    Private WithEvents mLockedItems As CallbackList(Of Object)

    Private mDrawMode As Windows.Forms.DrawMode
    Private mDataSource As Object
    Private mDisplayMember As String
    Private mCheckBoxes As Boolean
    Private mItemHeight As Integer
    Private mDefaultItemHeight As Integer
    Private mItemAlignment As ContentAlignment

    'Item State
    Private mHotItem As Integer
    ''' <summary>
    ''' Row indexes with -1 meaning none. A row's body and its checkbox are never hot or pressed at
    ''' the same time, because each setter resets the other index.
    ''' </summary>
    Private mMouseDownItem As Integer
    Private mHotCheckBox As Integer
    Private mMouseDownCheckBox As Integer
    Private mSelectedIndex As Integer
    ''' <summary>
    ''' Kept alongside the index so that list edits can relocate the selection by value in
    ''' mItems_ListChanged.
    ''' </summary>
    Private mSelectedItem As Object

    ''' <summary>
    ''' Client width minus the scroll bar width while the scroll bar has range; only SetContentSize
    ''' assigns it.
    ''' </summary>
    Private mContentWidth As Integer

    ''' <summary>
    ''' While True, list-change handling, content sizing and painting are skipped until EndUpdate.
    ''' </summary>
    Private mUpdating As Boolean

    Private mCheckBoxSize As Size

    ''' <summary>
    ''' Both caches are keyed by the index as text and hold unscrolled rectangles; ClearCache
    ''' empties both whenever row positions may have shifted.
    ''' </summary>
    Private mItemRectCache As TypedCollection(Of Rectangle)
    Private mCheckBoxRectCache As TypedCollection(Of Rectangle)

#Region "Properties"

    Public Property SelectedIndex As Integer
        Get
            Return mSelectedIndex
        End Get
        Set(value As Integer)
            ' All selection changes go through SetSelectedIndex, so locked rows and a cancelling
            ' SelectedIndexChanging handler can reject this assignment silently.
            SetSelectedIndex(value)
        End Set
    End Property
    Public Property SelectedItem As Object
        Get
            If mSelectedIndex = -1 Then Return Nothing
            Return mItems(mSelectedIndex)
        End Get
        Set(value As Object)
            ' An object not in the list gives IndexOf of -1, which clears the selection.
            SetSelectedIndex(mItems.IndexOf(value))
        End Set
    End Property

    Public ReadOnly Property MouseOverItem As Object
        Get
            Return Items(mHotItem)
        End Get
    End Property
    Public ReadOnly Property MouseDownItem As Object
        Get
            Return Items(mMouseDownItem)
        End Get
    End Property

    Public Property ItemHeight As Integer
        Get
            ' Zero means no explicit height was set, so the font-based default from OnFontChanged
            ' is used.
            If mItemHeight = 0 Then Return mDefaultItemHeight
            Return mItemHeight
        End Get
        Set(value As Integer)
            ' Negative values are clamped to 0, which restores the font-based default.
            If value < 0 Then value = 0
            mItemHeight = value
        End Set
    End Property

    Public Property ItemAlignment As ContentAlignment
        Get
            Return mItemAlignment
        End Get
        Set(value As ContentAlignment)
            mItemAlignment = value
        End Set
    End Property

    Public ReadOnly Property Items As CallbackList(Of Object)
        Get
            Return mItems
        End Get
    End Property
    Public ReadOnly Property CheckedItems As CallbackList(Of Object)
        Get
            Return mCheckedItems
        End Get
    End Property
    Public ReadOnly Property LockedItems As CallbackList(Of Object)
        Get
            Return mLockedItems
        End Get
    End Property
    Public Property DataSource As Object
        Get
            Return mDataSource
        End Get
        Set(value As Object)
            ' Existing items are cleared first, so assigning Nothing empties the list.
            Items.Clear()
            mDataSource = value
            If mDataSource Is Nothing Then Exit Property
            ' The source is copied item by item once; nothing here re-reads it later. A String is
            ' IEnumerable, so a string source adds one item per character.
            If TypeOf mDataSource Is IEnumerable Then
                For Each i As Object In mDataSource
                    Items.Add(i)
                Next
            ElseIf mDataSource.GetType.IsArray Then
                For Each i As Object In DirectCast(mDataSource, Array)
                    Items.Add(i)
                Next
            Else
                ' A single non-enumerable object becomes a one-item list.
                Items.Add(mDataSource)
            End If

        End Set
    End Property
    Public Property DisplayMember() As String
        Get
            Return mDisplayMember
        End Get
        Set(ByVal value As String)
            mDisplayMember = value
            ' Row text is read through ItemText on every paint, so a repaint is enough to show the
            ' new member.
            Refresh()
        End Set
    End Property
    Public Property DrawMode() As Windows.Forms.DrawMode
        Get
            Return mDrawMode
        End Get
        Set(ByVal value As Windows.Forms.DrawMode)
            If value = mDrawMode Then Exit Property
            mDrawMode = value
            Refresh()
        End Set
    End Property
    Public Property TopIndex As Integer
        Get
            ' The row under client point (1,1), or -1 when the top edge falls in the margin or no
            ' row is there.
            Return IndexFromPoint(New Point(1, 1))
        End Get
        Set(value As Integer)
            ' ForceTop scrolls the chosen row to the top even when it is already visible;
            ' out-of-range values are ignored.
            If value >= 0 And value < Items.Count Then ScrollIntoView(value, True)
        End Set
    End Property
    Public Property CheckBoxes() As Boolean
        Get
            Return mCheckBoxes
        End Get
        Set(ByVal value As Boolean)
            If value = mCheckBoxes Then Exit Property
            mCheckBoxes = value
            Refresh()
        End Set
    End Property
    Public ReadOnly Property ContentSize As Size
        Get
            Return New Size(ContentWidth, ContentHeight)
        End Get
    End Property
    Private ReadOnly Property ContentWidth As Integer
        Get
            Return mContentWidth
        End Get
    End Property
    Private ReadOnly Property ContentHeight As Integer
        Get
            ' The last row's bottom marks the end of the content; with no items the rectangle is
            ' empty, so the height is 0.
            Dim r As Rectangle = GetItemRectangleAbsolute(Items.Count - 1)
            ' A hidden last row (height 0) adds no trailing margin.
            If r.Height = 0 Then Return r.Top
            Return r.Bottom + OuterMarginY
        End Get
    End Property
    Public ReadOnly Property PageHeight As Integer
        Get
            ' Rows that fit in the client area, rounded to the nearest whole number; with a height
            ' of 200 and 24 pixels per row, 200 / 24 = 8.33 gives 8.
            Return CInt(ClientRectangle.Height / (ItemHeight + OuterMarginY))
        End Get
    End Property
    ''' <summary>
    ''' Default property, so list(item) gives the display text of any object, not only one in the
    ''' list.
    ''' </summary>
    Default Public ReadOnly Property ItemText(item As Object) As String
        Get
            If item Is Nothing Then Return ""
            If String.IsNullOrEmpty(mDisplayMember) Then Return item.ToString
            Try
                ' Reads the DisplayMember property by reflection; any failure, such as a missing
                ' member, falls back to ToString.
                Return CStr(item.GetType.InvokeMember(mDisplayMember, System.Reflection.BindingFlags.GetProperty, Nothing, item, Nothing))
            Catch ex As Exception
                Return item.ToString
            End Try
        End Get
    End Property

    'Defunct
    Public Property BorderStyle() As BorderStyle
        Get
            ' These ListBox-style properties always report a fixed value and discard assignments.
            Return Windows.Forms.BorderStyle.None
        End Get
        Set(ByVal value As BorderStyle)
            'Leave Blank
        End Set
    End Property
    Public Property IntegralHeight As Boolean
        Get
            Return False
        End Get
        Set(value As Boolean)
            'Leave Blank
        End Set
    End Property
    Public Property FormattingEnabled As Boolean
        Get
            Return False
        End Get
        Set(value As Boolean)
            'Leave Blank
        End Set
    End Property
#End Region


    ''' <summary>
    ''' Order matters in EndUpdate: the flag is cleared before SetContentSize, because that method
    ''' does nothing while updating.
    ''' </summary>
    Public Overloads Sub BeginUpdate()
        MyBase.BeginUpdate()
        mUpdating = True
    End Sub
    Public Overloads Sub EndUpdate()
        mUpdating = False
        ' Rows may have changed many times during the update, so the cached rectangles are rebuilt
        ' once from scratch.
        ClearCache()
        SetContentSize()
        Refresh()
        MyBase.EndUpdate()
    End Sub

    Public Sub New()
        ' Scroll bar range starts at 0, so it stays hidden until SetContentSize finds content
        ' taller than the client area.
        MyBase.New(ControlType.Control, True)

        mItems = New CallbackList(Of Object)
        mCheckedItems = New CallbackList(Of Object)(True)
        mLockedItems = New CallbackList(Of Object)

        mDrawMode = Windows.Forms.DrawMode.Normal
        mCheckBoxes = False
        mItemHeight = 0
        mItemAlignment = ContentAlignment.MiddleLeft

        'Item State
        mHotItem = -1
        mMouseDownItem = -1
        mHotCheckBox = -1
        mMouseDownCheckBox = -1
        mSelectedIndex = -1
        mUpdating = False
        mCheckBoxSize = New Size(16, 16)


        mItemRectCache = New TypedCollection(Of Rectangle)
        mCheckBoxRectCache = New TypedCollection(Of Rectangle)

        mVScroll = New NiceVScrollBar
        With mVScroll
            .Minimum = 0
            .Maximum = 0
            .SmallChange = ClientRectangle.Height
            ' Anchored to the right edge so it follows resizes; OnClientSizeChanged also
            ' repositions it explicitly.
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
            .Width = .MinimumSize.Width
            .Top = 0
            .Height = ClientRectangle.Height
            .Left = ClientRectangle.Width - .Width
        End With
        Controls.Add(mVScroll)

    End Sub
    Protected Overrides Sub OnHandleCreated(e As EventArgs)
        mVScroll.Width = mVScroll.MinimumSize.Width
        MyBase.OnHandleCreated(e)
    End Sub
    Protected Overrides Sub OnClientSizeChanged(e As EventArgs)
        ' A width change alters ContentWidth and hence every cached row, so the caches must be
        ' dropped first.
        ClearCache()
        ' One page of scrolling equals the visible height.
        mVScroll.LargeChange = ClientRectangle.Height
        mVScroll.Left = ClientRectangle.Width - mVScroll.Width
        mVScroll.Top = 0
        mVScroll.Height = ClientRectangle.Height
        SetContentSize()
        ' Keeps the selected row visible after the resize; with no selection ScrollIntoView
        ' returns at once.
        ScrollIntoView(mSelectedIndex)
        Refresh()
        MyBase.OnClientSizeChanged(e)
    End Sub
    Protected Overrides Sub OnFontChanged(e As EventArgs)
        ' Measures a single capital X with the new font to derive the default row height; if it
        ' measures 15.3 pixels, CInt gives 15, plus 2 plus InnerMarginY.
        Dim g As Graphics = Graphics.FromHwnd(Me.Handle)
        Dim textSize As SizeF = g.MeasureString("X", Me.Font)
        mDefaultItemHeight = CInt(textSize.Height) + 2 + InnerMarginY 'HACK
        g.Dispose()
        MyBase.OnFontChanged(e)
    End Sub
    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        ' The hit area decides which hot state applies: a checkbox hit highlights only the box, a
        ' body hit only the row, and anything else clears the hot row.
        Dim ht As HitTestResult = HitTest(e.Location)
        If ht.Area = HitTestResult.HitArea.CheckBox Then
            SetHotItemCheck(ht.Index)
        ElseIf ht.Area = HitTestResult.HitArea.Item Then
            SetHotItem(ht.Index)
        Else
            SetHotItem(-1)
        End If
        MyBase.OnMouseMove(e)
    End Sub
    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            Dim ht As HitTestResult = HitTest(e.Location)
            Dim item As Object = Items(ht.Index)
            ' Only the left button acts. Empty space or a locked row clears the pressed state
            ' without selecting or toggling.
            If ht.Index = -1 Then 'no item clicked on
                SetMouseDownItem(-1)
            ElseIf LockedItems.Contains(item) Then 'item is locked/disabled
                SetMouseDownItem(-1)
            ElseIf ht.Area = HitTestResult.HitArea.CheckBox Then   'checkbox clicked on
                'Toggle checked status of item
                If TypeOf item Is ICheckableGroupItem Then
                    ' Checkable group items keep their own state, so CheckedItems is left
                    ' untouched for them.
                    DirectCast(item, ICheckableGroupItem).Checked = Not DirectCast(item, ICheckableGroupItem).Checked
                Else
                    ' For other items, the check state is their membership in CheckedItems; that
                    ' list's change handler repaints the row and raises CheckedItemsChanged.
                    If CheckedItems.Contains(item) Then
                        CheckedItems.Remove(item)
                    Else
                        CheckedItems.Add(item)
                    End If
                End If
                ' Clicking a checkbox toggles it without changing the selection.
                SetMouseDownItemCheck(ht.Index)
            ElseIf ht.Area = HitTestResult.HitArea.Item Then
                ' A body click selects immediately on mouse down rather than on click.
                SetSelectedIndex(ht.Index)
            End If
        End If
        MyBase.OnMouseDown(e)
    End Sub
    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            ' Releasing the left button ends both pressed states, wherever the pointer is.
            SetMouseDownItem(-1)
            SetMouseDownItemCheck(-1)
        End If
        MyBase.OnMouseUp(e)
    End Sub
    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        SetMouseDownItem(-1)
        SetHotItem(-1)
        MyBase.OnMouseLeave(e)
    End Sub
    Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        ' ItemClick fires only for the left button over a row; ItemDoubleClick fires for any
        ' button.
        Dim i As Integer = IndexFromPoint(e.Location)
        If i > -1 And e.Button = Windows.Forms.MouseButtons.Left Then
            OnItemClick(New MouseItemEventArgs(i, Items(i), e))
        End If
    End Sub
    Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
        MyBase.OnMouseDoubleClick(e)
        Dim i As Integer = IndexFromPoint(e.Location)
        If i > -1 Then OnItemDoubleClick(New MouseItemEventArgs(i, Items(i), e))
    End Sub
    Protected Overrides Sub OnPreviewKeyDown(e As PreviewKeyDownEventArgs)
        ' Each key scans from its starting row until SetSelectedIndex accepts one, so locked or
        ' cancelled rows are skipped. For Up, the scan starts at mSelectedIndex - 1; from -1 it
        ' does not run at all, while Down from -1 starts at row 0.
        If e.KeyCode = Keys.Up Then
            For i As Integer = mSelectedIndex - 1 To 0 Step -1
                If SetSelectedIndex(i) Then Exit For
            Next
            ' Marking the key as input keeps arrow and page keys from being used for focus
            ' navigation.
            e.IsInputKey = True
        ElseIf e.KeyCode = Keys.Down Then
            For i As Integer = mSelectedIndex + 1 To Items.Count - 1
                If SetSelectedIndex(i) Then Exit For
            Next
            e.IsInputKey = True
        ElseIf e.KeyCode = Keys.PageUp Then
            ' With selection 10 and PageHeight 8, the scan starts at row 2. A start below 0 skips
            ' the loop, so the selection does not move.
            For i As Integer = mSelectedIndex - PageHeight To 0 Step -1
                If SetSelectedIndex(i) Then Exit For
            Next
            e.IsInputKey = True
        ElseIf e.KeyCode = Keys.PageDown Then
            ' If the selection plus PageHeight passes the last row, the loop does not run and the
            ' selection stays put.
            For i As Integer = mSelectedIndex + PageHeight To Items.Count - 1
                If SetSelectedIndex(i) Then Exit For
            Next
            e.IsInputKey = True
        End If
    End Sub
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' Painting is suppressed entirely during BeginUpdate/EndUpdate.
        If mUpdating Then Exit Sub

        Dim b As Brush = CreateBrush(MyBase.Type, ColorType.Background, ClientRectangle, Enabled, State)
        ' Only the invalidated region is filled, matching the per-row invalidation used elsewhere.
        e.Graphics.FillRectangle(b, e.ClipRectangle)
        b.Dispose()

        ' Designers show the control's Text at the top left while the list is empty.
        If DesignMode And Items.Count = 0 Then
            Dim sz As SizeF = e.Graphics.MeasureString(Text, Font, ClientRectangle.Size, StringFormat)
            Dim r As New Rectangle(0, 0, CInt(sz.Width) + 1, CInt(sz.Height) + 1)
            If r.IntersectsWith(e.ClipRectangle) Then
                e.Graphics.DrawString(Text, Font, SystemBrushes.ControlText, r, StringFormat)
            End If
        End If

        'Draw items
        For i As Integer = 0 To Items.Count - 1
            Dim item As Object = Items(i)
            Dim rect As Rectangle = GetItemRectangle(i)

            ' Rows are stacked in order, so the first row starting below the visible area ends the
            ' loop.
            If rect.Top >= ClientRectangle.Height Then Exit For
            ' Skips hidden rows and rows more than one ItemHeight above the top. Rows outside the
            ' clip are left alone, so partial invalidations repaint only the affected rows.
            If rect.Height = 0 OrElse rect.Top < -ItemHeight Then Continue For
            If rect.IntersectsWith(e.ClipRectangle) = False Then Continue For

            Dim itemenabled = Enabled
            Dim itemstate As ControlState = ControlState.Normal
            Dim checkstate As ControlState = ControlState.Normal

            ' States combine as flags; a row can be selected, hot and pressed at the same time.
            If i = mSelectedIndex Then itemstate = itemstate Or ControlState.Selected
            If i = mHotItem Then itemstate = itemstate Or ControlState.MouseOver
            If i = mMouseDownItem Then itemstate = itemstate Or ControlState.MouseDown
            ' Checkbox hover and press states are only passed on when checkboxes are shown.
            If mCheckBoxes Then
                If i = mHotCheckBox Then checkstate = checkstate Or ControlState.MouseOver
                If i = mMouseDownCheckBox Then checkstate = checkstate Or ControlState.MouseDown
            End If

            If mLockedItems.Contains(item) Then itemenabled = False

            ' The second constructor recomputes the row and checkbox rectangles from the current
            ' scroll position.
            OnDrawItem(New DrawNiceItemEventArgs(Me, e.Graphics, Font, i, item, itemstate, checkstate, itemenabled))
        Next i

    End Sub

    Protected Friend Overridable Sub DrawItemBackground(e As DrawNiceItemEventArgs)
        Dim b As Brush = CreateBrush(ControlType.Item,
                                     ColorType.Background,
                                     e.Bounds,
                                     e.Enabled,
                                     e.ItemState)
        e.Graphics.FillRectangle(b, e.Bounds)
        b.Dispose()

    End Sub
    Protected Friend Overridable Sub DrawItemCheckbox(e As DrawNiceItemEventArgs)

        ' An empty checkbox rectangle, which GetItemCheckRectangle returns when CheckBoxes is off,
        ' means nothing is drawn.
        If e.CheckBoxRect.Width <= 0 Then Exit Sub

        'Draw Checkbox Background
        Dim br As Brush = CreateBrush(ControlType.Control,
                                      ColorType.Background,
                                      e.CheckBoxRect,
                                      e.Enabled,
                                      e.CheckState,
                                      128)

        e.Graphics.FillRectangle(br, e.CheckBoxRect)
        br.Dispose()

        'Draw Checkmark
        If e.Checked Then
            ' Inflate grows the box by 6 pixels on every side, so the check mark image is drawn 12
            ' pixels wider and taller than the box, centred on it.
            Dim checkrect As Rectangle = Rectangle.Inflate(e.CheckBoxRect, 6, 6)
            e.Graphics.DrawImage(My.Resources.Icon_CheckMark, checkrect)
        End If


    End Sub
    Protected Friend Overridable Sub DrawItemText(e As DrawNiceItemEventArgs)
        'Draw TextRect
        Dim newItembounds As Rectangle = e.Bounds
        ' With a checkbox, the text area starts past the box's right edge plus InnerMarginX and is
        ' narrowed by the same amount, so the text never overlaps the box.
        If e.CheckBoxRect.Width > 0 Then
            Debug.Assert(e.CheckBoxRect.Height = e.CheckBoxRect.Width, "Checkbox not square")
            newItembounds.X = newItembounds.X + (e.CheckBoxRect.Right + InnerMarginX)
            newItembounds.Width = newItembounds.Width - (e.CheckBoxRect.Right + InnerMarginX)
        End If

        Dim s As String = Me.ItemText(e.Item)
        ' Text is measured within the available bounds and then placed according to ItemAlignment.
        Dim rect As Rectangle = NiceControl.AlignContent(e.Graphics.MeasureString(s, e.Font, newItembounds.Size, StringFormat), newItembounds, mItemAlignment)
        Dim stringbrush As Brush = CreateBrush(ControlType.Item, ColorType.Foreground, newItembounds, e.Enabled, e.ItemState)
        e.Graphics.DrawString(s, e.Font, stringbrush, rect, StringFormat)
        stringbrush.Dispose()
    End Sub

    Private Sub NiceListBox_DefaultPaint(sender As Object, e As DefaultPaintEventArgs) Handles Me.DefaultPaint
        ' Every DefaultPaint raised by the base control is cancelled, which leaves all drawing to
        ' OnPaint here.
        e.Cancel = True
    End Sub
    ''' <summary>
    ''' While updating, nothing is rebuilt here; EndUpdate clears the cache and resizes once.
    ''' Removing the selected item or clearing the list drops the selection to -1. Rows added or
    ''' removed above the selected item move its index with it.
    ''' </summary>
    Private Sub mItems_ListChanged(sender As Object, e As CallbackList(Of Object).ListChangedEventArgs) Handles mItems.ListChanged
        If mUpdating Then Exit Sub
        ' A row's position depends on every row above it, so any list change invalidates the whole
        ' cache.
        ClearCache()
        SetContentSize()
        Refresh()

        If e.Change = CallbackList(Of Object).ListChangedEventArgs.ChangeType.ItemRemoved And Object.Equals(e.Item, mSelectedItem) Then
            SetSelectedIndex(-1)
        ElseIf e.Change = CallbackList(Of Object).ListChangedEventArgs.ChangeType.ListCleared Then
            SetSelectedIndex(-1)
        ElseIf mSelectedIndex > -1 Then
            mSelectedIndex = mItems.IndexOf(mSelectedItem)
        End If
    End Sub
    ''' <summary>
    ''' A cleared list repaints everything; a single add or remove repaints only that item's row.
    ''' </summary>
    Private Sub mCheckedItems_ListChanged(sender As Object, e As CallbackList(Of Object).ListChangedEventArgs) Handles mCheckedItems.ListChanged
        If e.Change = CallbackList(Of Object).ListChangedEventArgs.ChangeType.ListCleared Then
            Refresh()
        Else
            Invalidate(GetItemRectangle(Items.IndexOf(e.Item)))
        End If
        ' Raised for every change to CheckedItems, including changes made in code.
        OnCheckedItemsChanged(System.EventArgs.Empty)
    End Sub
    Private Sub mLockedItems_ListChanged(sender As Object, e As CallbackList(Of Object).ListChangedEventArgs) Handles mLockedItems.ListChanged
        Refresh()
    End Sub
    Private Sub mVScroll_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles mVScroll.MouseUp
        ' Returns focus to the list after the scroll bar is used, so keyboard navigation keeps
        ' working.
        Focus()
    End Sub
    Private Sub mVScroll_ValueChanged(sender As Object, e As EventArgs) Handles mVScroll.ValueChanged
        ' Scrolling moves every row, so the whole control is repainted.
        Refresh()
    End Sub
    Private Sub mVScroll_MouseLeave(sender As Object, e As EventArgs) Handles mVScroll.MouseLeave
        ' Leaving the scroll bar while still inside the list is not a leave of the list. Otherwise
        ' only the base handler runs, bypassing this class's override.
        If ClientRectangle.Contains(PointToClient(MousePosition)) Then Exit Sub
        MyBase.OnMouseLeave(e)
    End Sub


#Region "Functions and Subs"

    Public Function IndexFromPoint(p As Point) As Integer
        ' Linear scan in row order: rows ending above the point are skipped, and the scan stops at
        ' the first row starting below it. Rows of height 0 never contain the point.
        For i As Integer = 0 To mItems.Count()
            Dim r As Rectangle = GetItemRectangle(i)
            If r.Bottom < p.Y Then Continue For
            If r.Contains(p) Then Return i
            If r.Top > p.Y Then Exit For
        Next
        Return -1
    End Function
    Public Function ItemFromPoint(p As Point) As Object
        Dim i As Integer = IndexFromPoint(p)
        If i = -1 Then Return Nothing
        Return mItems(i)
    End Function

    Protected Sub ClearCache()
        mItemRectCache.Clear()
        mCheckBoxRectCache.Clear()
    End Sub
    ''' <summary>
    ''' Checkbox rectangles are computed lazily like row rectangles. The box is indented by
    ''' InnerMarginX and vertically centred; a row 20 high with a 16-pixel box puts the box 2 pixels
    ''' down.
    ''' </summary>
    Private Function GetItemCheckRectangleAbsolute(index As Integer) As Rectangle

        ' Out of range, or with CheckBoxes off, the function falls through and returns an empty
        ' rectangle.
        If index >= 0 And index < Items.Count And mCheckBoxes Then
            If mCheckBoxRectCache.Contains(index.ToString) = False Then
                Dim itemrect As Rectangle = GetItemRectangleAbsolute(index)
                Dim rectloc As Point = New Point(itemrect.X + InnerMarginX, itemrect.Top + (itemrect.Height - mCheckBoxSize.Height) \ 2)
                mCheckBoxRectCache.Add(New Rectangle(rectloc, mCheckBoxSize), index.ToString)
            End If
            Dim r As Rectangle = mCheckBoxRectCache(index.ToString)
            ' A new rectangle is returned so callers can adjust the result without touching the
            ' cache.
            Return New Rectangle(r.Location, r.Size)
        End If

    End Function
    ''' <summary>
    ''' Returns an empty rectangle when disposed or out of range. A missing entry recursively fills
    ''' every uncached row above it first.
    ''' </summary>
    Private Function GetItemRectangleAbsolute(index As Integer) As Rectangle
        If IsDisposed Then Return Nothing
        If index >= 0 And index < Items.Count Then
            If mItemRectCache.Contains(index.ToString) = False Then
                'Cache Y and Height Only

                Dim y As Integer = NiceControl.OuterMarginY 'Spacing
                Dim h As Integer
                ' Each row starts OuterMarginY below the previous bottom. A hidden previous row,
                ' with height 0, passes on its own top instead: with a margin of 2, row 0 at y 2
                ' and height 20 puts row 1 at 24, and if row 1 is hidden, row 2 also starts at 24.
                If index > 0 Then
                    Dim itmrect As Rectangle = GetItemRectangleAbsolute(index - 1)
                    If itmrect.Height = 0 Then 'Item is hidden
                        y = itmrect.Top
                    Else
                        y = y + itmrect.Bottom
                    End If
                End If

                h = ItemHeight

                ' A Graphics for the control's window lets MeasureItem handlers measure text; it
                ' is disposed right after the call.
                Dim g As Graphics = Graphics.FromHwnd(Me.Handle)
                Dim args As New MeasureNiceItemEventArgs(g, index, Items(index), ItemHeight, mCheckBoxSize)
                OnMeasureItem(args)
                g.Dispose()

                ' The handler may change the height; in Normal DrawMode no handler runs, so this
                ' stays ItemHeight.
                h = args.ItemHeight

                'If you dont regenerate the rectangle, wierd behaviour occurs (Height is treated as an integer reference, I guess)

                mItemRectCache.Add(New Rectangle(NiceControl.OuterMarginX, y, ContentWidth - 2 * OuterMarginX, h), index.ToString)
            End If
            ' Only Y and height from the cache are meaningful; GetItemRectangle overwrites the
            ' width with the current ContentWidth.
            Dim r As Rectangle = mItemRectCache(index.ToString)
            Return New Rectangle(r.Location, r.Size)
        End If
    End Function
    Public Function GetItemRectangle(index As Integer) As Rectangle
        Dim r As Rectangle = GetItemRectangleAbsolute(index)
        ' Converts from content coordinates to client coordinates by subtracting the scroll
        ' offset.
        r.Y = r.Y - mVScroll.Value
        r.Width = ContentWidth - 2 * OuterMarginX
        Return r
    End Function
    Public Function GetItemCheckRectangle(index As Integer) As Rectangle
        Dim r As Rectangle = GetItemCheckRectangleAbsolute(index)
        r.Y = r.Y - mVScroll.Value
        Return r
    End Function

    Public Function GetItemRectangle(item As Object) As Rectangle
        ' Items not in the list give an empty rectangle.
        If mItems.Contains(item) = False Then Exit Function
        Return GetItemRectangle(mItems.IndexOf(item))
    End Function

    ''' <summary>
    ''' Returns True only when it changed the scroll value; SetSelectedIndex uses that to skip
    ''' targeted invalidation, because scrolling already repaints everything.
    ''' </summary>
    Public Function ScrollIntoView(Index As Integer, Optional ForceTop As Boolean = False) As Boolean
        If Index = -1 Then Return False
        Dim itemrect As Rectangle = GetItemRectangle(Index)
        ' A row above the top margin, or any row when forced, is scrolled so its top lands at
        ' OuterMarginY; a top of -30 moves Value by -30 - OuterMarginY.
        If itemrect.Top < NiceControl.OuterMarginY Or ForceTop Then
            mVScroll.Value += (itemrect.Top - NiceControl.OuterMarginY)
            Return True
        ElseIf itemrect.Bottom + NiceControl.OuterMarginY > ClientRectangle.Height Then
            mVScroll.Value += ((itemrect.Bottom + NiceControl.OuterMarginY) - ClientRectangle.Height)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The result of HitTest: Index is the row, or -1 for outside, scroll bar and empty control
    ''' areas.
    ''' </summary>
    Public Class HitTestResult
        Public Enum HitArea
            Outside
            Control
            ScrollBar
            Item
            CheckBox
        End Enum
        Public ReadOnly Property Area As HitArea
        Public ReadOnly Property Index As Integer
        Protected Friend Sub New(Area As HitArea, Index As Integer)
            Me.Area = Area
            Me.Index = Index
        End Sub
    End Class
    Public Function HitTest(p As Point) As HitTestResult
        Dim hitArea As HitTestResult.HitArea = HitTestResult.HitArea.Outside
        Dim hitIndex As Integer = -1

        If ClientRectangle.Contains(p) = False Then
            'Its Outside
        ElseIf p.X >= ContentWidth Then
            hitArea = HitTestResult.HitArea.ScrollBar
        Else
            hitIndex = IndexFromPoint(p)
            If hitIndex = -1 Then
                hitArea = HitTestResult.HitArea.Control
            ElseIf GetItemCheckRectangle(hitIndex).Contains(p) Then
                hitArea = HitTestResult.HitArea.CheckBox
            Else
                hitArea = HitTestResult.HitArea.Item
            End If
        End If
        Return New HitTestResult(hitArea, hitIndex)
    End Function

    Private Sub SetHotItemCheck(index As Integer)
        If index = mHotCheckBox Then Exit Sub
        ' Repaints the old hot checkbox row, the old hot body row and the new row, since moving
        ' onto a box also clears the body highlight.
        Invalidate(GetItemRectangle(mHotCheckBox))
        Invalidate(GetItemRectangle(mHotItem))
        mHotCheckBox = index
        mHotItem = -1
        Invalidate(GetItemRectangle(index))
    End Sub
    Private Sub SetHotItem(index As Integer)
        If index = mHotItem Then Exit Sub
        ' The old index is kept so both the previous and the new hot rows can be repainted.
        Dim temp As Integer = mHotItem
        mHotItem = index
        mHotCheckBox = -1
        Invalidate(GetItemRectangle(temp))
        Invalidate(GetItemRectangle(mHotItem))
        ' Raised on every change of hot row, including when the pointer leaves all rows.
        RaiseEvent HotItemChanged(Me, New ItemEventArgs(mHotItem, Items(mHotItem)))
    End Sub
    Private Sub SetMouseDownItemCheck(index As Integer)
        If index = mMouseDownCheckBox Then Exit Sub
        mMouseDownCheckBox = index
        ' Pressing a checkbox clears the hot and pressed body states, so only the box looks
        ' pressed.
        mHotItem = -1
        mMouseDownItem = -1
        Invalidate(GetItemRectangle(index))
    End Sub
    Private Sub SetMouseDownItem(index As Integer)
        If index = mMouseDownItem Then Exit Sub
        Dim temp As Integer = mMouseDownItem
        mMouseDownItem = index
        mMouseDownCheckBox = -1
        Invalidate(GetItemRectangle(temp))
        Invalidate(GetItemRectangle(mMouseDownItem))
    End Sub

    Private Function SetSelectedIndex(index As Integer) As Boolean
        Dim complete As Boolean = True
        ' Indexes at or past the end are ignored and still report success; an unchanged index also
        ' reports success.
        If index <> mSelectedIndex And index < mItems.Count Then

            ' Any negative index is treated as -1, meaning no selection.
            If index < -1 Then index = -1
            Dim item As Object = Items(index)

            ' A locked target or a cancelled Changing event leaves the selection as it was and
            ' returns False.
            If LockedItems.Contains(item) = False Then
                Dim e As New CancelItemEventArgs(index, Items(index))
                OnSelectedIndexChanging(e)

                If e.Cancel = False Then
                    Dim oldselectedindex As Integer = mSelectedIndex
                    mSelectedIndex = index
                    mSelectedItem = item
                    ' If no scroll happened, only the old and new rows are repainted.
                    If ScrollIntoView(mSelectedIndex) = False Then
                        Invalidate(GetItemRectangle(oldselectedindex))
                        Invalidate(GetItemRectangle(mSelectedIndex))
                    End If
                    OnSelectedIndexChanged(New ItemEventArgs(SelectedIndex, SelectedItem))
                Else
                    complete = False
                End If

            Else
                complete = False
            End If

        End If
        Return complete 'the index was changed successfully
    End Function

    Protected Sub SetContentSize()
        If mUpdating Then Exit Sub
        ' Scroll range is the content overflow; content shorter than the client area leaves no
        ' positive range.
        mVScroll.Maximum = ContentHeight - ClientRectangle.Height
        If mVScroll.Maximum = 0 Then
            mVScroll.Visible = False
        Else
            mVScroll.Visible = True
        End If

        mContentWidth = ClientRectangle.Width
        ' The content narrows by the scroll bar width only while the scroll bar has range.
        If mVScroll.Maximum > 0 Then mContentWidth -= mVScroll.Width

    End Sub

#End Region

#Region "Event Raiser"

    Protected Overridable Sub OnSelectedIndexChanging(e As CancelItemEventArgs)
        RaiseEvent SelectedIndexChanging(Me, e)
    End Sub
    Protected Overridable Sub OnSelectedIndexChanged(e As ItemEventArgs)
        RaiseEvent SelectedIndexChanged(Me, e)
    End Sub
    Protected Overridable Sub OnItemClick(e As MouseItemEventArgs)
        RaiseEvent ItemClick(sender:=Me, e:=e)
    End Sub
    Protected Overridable Sub OnItemDoubleClick(e As MouseItemEventArgs)
        RaiseEvent ItemDoubleClick(sender:=Me, e:=e)
    End Sub
    Protected Overridable Sub OnMeasureItem(e As MeasureNiceItemEventArgs)
        ' In Normal mode, custom measuring is not offered and rows keep ItemHeight.
        If DrawMode = Windows.Forms.DrawMode.Normal Then Exit Sub
        RaiseEvent MeasureItem(sender:=Me, e:=e)
    End Sub
    Protected Friend Overridable Sub OnDrawItem(e As DrawNiceItemEventArgs)
        ' Normal mode draws the background, the checkbox and then the text, each over the last;
        ' other modes leave all drawing to DrawItem handlers.
        If DrawMode = Windows.Forms.DrawMode.Normal Then
            DrawItemBackground(e)
            DrawItemCheckbox(e)
            DrawItemText(e)
        Else
            RaiseEvent DrawItem(sender:=Me, e:=e)
        End If

    End Sub
    Protected Overridable Sub OnCheckedItemsChanged(e As EventArgs)
        RaiseEvent CheckedItemsChanged(Me, e)
    End Sub

#End Region

#Region "Custom Classes"

    Public Class CancelItemEventArgs
        Inherits CancelEventArgs
        Public ReadOnly Property Index As Integer
        Public ReadOnly Property Item As Object

        Public Sub New(Index As Integer, Item As Object)
            Me.Index = Index
            Me.Item = Item
        End Sub
    End Class
    Public Class ItemEventArgs
        Inherits EventArgs
        Public ReadOnly Property Index As Integer
        Public ReadOnly Property Item As Object

        Public Sub New(Index As Integer, Item As Object)
            Me.Index = Index
            Me.Item = Item
        End Sub
    End Class
    Public Class MouseItemEventArgs
        Inherits MouseEventArgs
        Public ReadOnly Property Index As Integer
        Public ReadOnly Property Item As Object

        Public Sub New(Index As Integer, Item As Object, MouseArgs As MouseEventArgs)
            ' Copies the button, clicks, position and wheel delta from the original mouse event.
            MyBase.New(MouseArgs.Button, MouseArgs.Clicks, MouseArgs.X, MouseArgs.Y, MouseArgs.Delta)

            Me.Index = Index
            Me.Item = Item
        End Sub
    End Class

    'DrawItemEventArgs: Graphics Font Bounds Index State
    Public Class DrawNiceItemEventArgs
        Inherits DrawItemEventArgs

        Private _Parent As NiceListBox

        Private _Item As Object
        Private _Checked As Boolean
        Private _Enabled As Boolean

        Private _CheckBoxRect As Rectangle

        Private _ItemState As NiceControl.ControlState
        Private _CheckState As NiceControl.ControlState

        'Original
        Public Sub New(parent As NiceListBox,
                       graphics As Graphics,
                       font As Font,
                       index As Integer,
                       item As Object,
                       itemstate As NiceControl.ControlState,
                       checkstate As NiceControl.ControlState,
                       itemrect As Rectangle,
                       checkboxrect As Rectangle)
            MyBase.New(graphics, font, itemrect, index, DrawItemState.Default)
            _Item = item
            _Checked = parent.CheckedItems.Contains(item)
            _CheckBoxRect = checkboxrect
            _ItemState = itemstate
            _CheckState = checkstate
            _Parent = parent
        End Sub


        'Mine
        Public Sub New(parent As NiceListBox,
                       graphics As Graphics,
                       font As Font,
                       index As Integer,
                       item As Object,
                       itemstate As NiceControl.ControlState,
                       checkstate As NiceControl.ControlState,
                       enabled As Boolean)
            MyBase.New(graphics, font, parent.GetItemRectangle(index), index, DrawItemState.Default)

            _Item = item
            _CheckState = checkstate
            _CheckBoxRect = parent.GetItemCheckRectangle(index)
            _ItemState = itemstate
            ' Check state comes from the item itself when it is an ICheckableGroupItem, and
            ' otherwise from membership in the parent's CheckedItems.
            If TypeOf item Is ICheckableGroupItem Then
                _Checked = DirectCast(item, ICheckableGroupItem).Checked
            Else
                _Checked = parent.CheckedItems.Contains(item)
            End If
            _Parent = parent
            _Enabled = enabled

        End Sub

        Public ReadOnly Property Parent As NiceListBox
            Get
                Return _Parent
            End Get
        End Property
        Public ReadOnly Property Item As Object
            Get
                Return _Item
            End Get
        End Property
        Public ReadOnly Property State As Windows.Forms.DrawItemState 'Actually Part of State
            Get
                ' Disabled overrides every other flag. Otherwise Checked, Selected and HotLight
                ' combine, so a checked, selected row gives Checked Or Selected.
                If Enabled = False Then Return DrawItemState.Disabled
                Dim out As DrawItemState = DrawItemState.Default
                If Checked Then out = out Or DrawItemState.Checked
                If (ItemState And ControlState.Selected) = ControlState.Selected Then out = out Or DrawItemState.Selected
                If (ItemState And ControlState.MouseOver) = ControlState.MouseOver Then out = out Or DrawItemState.HotLight
                Return out
            End Get
        End Property
        Public ReadOnly Property Checked As Boolean
            Get
                Return _Checked
            End Get
        End Property
        Public ReadOnly Property Enabled As Boolean
            Get
                Return _Enabled
            End Get
        End Property
        Public ReadOnly Property CheckBoxRect As Rectangle
            Get
                Return _CheckBoxRect
            End Get
        End Property
        Public ReadOnly Property ItemState As NiceControl.ControlState
            Get
                Return _ItemState
            End Get
        End Property
        Public ReadOnly Property CheckState As NiceControl.ControlState
            Get
                Return _CheckState
            End Get
        End Property

        Public Overrides Sub DrawBackground()
            ' Delegates to the list's own drawing so that DrawItem handlers can reuse the standard
            ' background, text and checkbox separately.
            Parent.DrawItemBackground(Me)
        End Sub
        Public Sub DrawText()
            Parent.DrawItemText(Me)
        End Sub
        Public Sub DrawCheckBox()
            Parent.DrawItemCheckbox(Me)
        End Sub

    End Class
    'MeasureItemEventArgs
    Public Class MeasureNiceItemEventArgs
        Inherits MeasureItemEventArgs

        Private _Item As Object
        Private _CheckBoxRect As Rectangle

        Public Sub New(graphics As Graphics, index As Integer, item As Object, itemheight As Integer, checkboxsize As Size)
            MyBase.New(graphics, index, itemheight)
            _Item = item
            ' Places the box InnerMarginX from the left and roughly centred, one pixel lower; a
            ' height of 20 and a 16-pixel box give a top of (20 - 16) \ 2 + 1 = 3.
            CheckBoxRect = New Rectangle(New Point(InnerMarginX, (itemheight - checkboxsize.Height) \ 2 + 1), checkboxsize)
        End Sub
        Public ReadOnly Property Item As Object
            Get
                Return _Item
            End Get
        End Property

        Public Property CheckBoxRect As Rectangle
            Get
                Return _CheckBoxRect
            End Get
            Set(value As Rectangle)
                _CheckBoxRect = value
            End Set
        End Property
    End Class

#End Region

End Class
