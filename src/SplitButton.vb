''' <summary>
''' A two-part button control: a main NiceButton shows either the selected item's text and image or
''' the control's own Text and Image, and a narrow arrow button on the right opens a borderless
''' popup form that lists every item as a check button. Picking an entry in the popup sets
''' SelectedItem, which relabels the main button. Clicking the main button raises Click, then raises
''' ItemClick for the selected item, or opens the popup when nothing is selected. Each change to the
''' item list enables the arrow only when two or more items remain. The open popup is held in mPopup
''' until its delayed close disposes it.
''' </summary>
Public Class SplitButton
  Inherits Control

  Public Event Click(sender As Object, e As EventArgs)
  Public Event ItemClick(sender As Object, e As SplitButtonItemClickEventArgs)

  Private WithEvents nbItem As NiceButton
  Private WithEvents nbArrow As NiceButton
  ''' <summary>
  ''' Nothing while no popup is open. It is set when a popup is created and cleared in
  ''' mPopup_PopupClose, so it is the state that the arrow toggles on.
  ''' </summary>
  Private WithEvents mPopup As SplitButtonPopupForm
  Private WithEvents mItems As New CallbackList(Of SplitButtonItem)
  Private mSelectedItem As SplitButtonItem
  Private mImage As Image

  ''' <summary>
  ''' Close on the popup only starts its timer, so mPopup stays set until PopupClose fires after the
  ''' tick.
  ''' </summary>
  Private Sub nbArrow_Click(sender As Object, e As EventArgs) Handles nbArrow.Click
    If mPopup Is Nothing Then
      mPopup = New SplitButtonPopupForm(Me)
      mPopup.PopUp()
    Else
      mPopup.Close()
    End If
  End Sub

  Private Sub mItems_ListChanged(sender As Object, e As CallbackList(Of SplitButtonItem).ListChangedEventArgs) Handles mItems.ListChanged
    ' With zero or one item there is nothing else to pick; for example, removing the second of two
    ' items disables the arrow.
    If mItems.Count < 2 Then
      nbArrow.Enabled = False
    Else
      nbArrow.Enabled = True
    End If
  End Sub

  Public Property Image As Image
    Get
      Return mImage
    End Get
    Set(value As Image)
      mImage = value
      ' Image is only a fallback: while an item is selected, the new value is stored and appears
      ' only once the selection is cleared.
      If mSelectedItem Is Nothing Then
        nbItem.Image = mImage
      End If
    End Set
  End Property
  Public Property ImageScaleSize As Size
    Get
      Return nbItem.ImageScaleSize
    End Get
    Set(value As Size)
      nbItem.ImageScaleSize = value
    End Set
  End Property

  <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)>
  Public Shadows Property Text As String
    Get
      Return MyBase.Text
    End Get
    Set(value As String)
      MyBase.Text = value

      ' Same rule as Image: the main button shows this text only while no item is selected.
      If SelectedItem Is Nothing Then
        nbItem.Text = Text
      End If
    End Set
  End Property
  Public Property ContentAlign As ContentAlignment
    Get
      Return nbItem.ContentAlignment
    End Get
    Set(value As ContentAlignment)
      nbItem.ContentAlignment = value
    End Set
  End Property

  Public ReadOnly Property Items As CallbackList(Of SplitButtonItem)
    Get
      Return mItems
    End Get
  End Property
  Public Property SelectedItem As SplitButtonItem
    Get
      Return mSelectedItem
    End Get
    Set(value As SplitButtonItem)
      ' Any value not in Items, including Nothing, clears the selection and restores the control's
      ' own Text and Image, so an item never added to the list is never displayed.
      If mItems.Contains(value) Then
        mSelectedItem = value
        nbItem.Image = mSelectedItem.Image
        nbItem.Text = mSelectedItem.Text
      Else
        mSelectedItem = Nothing
        nbItem.Image = Image
        nbItem.Text = Text
      End If
    End Set
  End Property

  ''' <summary>
  ''' The arrow keeps its minimum width, pinned to the right edge, and the main button fills what
  ''' remains; for example, a client width of 150 with a minimum arrow width of 20 puts the arrow at
  ''' Left 130 and gives the main button a width of 130.
  ''' </summary>
  Private Sub ArrangeControls()
    nbArrow.Top = 0
    nbArrow.Width = nbArrow.MinimumSize.Width
    nbArrow.Left = ClientRectangle.Width - nbArrow.Width
    nbArrow.Height = ClientRectangle.Height

    nbItem.Top = 0
    nbItem.Left = 0
    nbItem.Width = nbArrow.Left
    nbItem.Height = nbArrow.Height
  End Sub
  Private Sub nbItem_Click(sender As Object, e As EventArgs) Handles nbItem.Click
    ' Click is raised in every case; with no selection the main button acts like the arrow and
    ' toggles the popup.
    RaiseEvent Click(Me, EventArgs.Empty)
    If mSelectedItem Is Nothing Then
      nbArrow_Click(sender, e)
    Else
      RaiseEvent ItemClick(Me, New SplitButtonItemClickEventArgs(mSelectedItem))
    End If
  End Sub

  Protected Overrides Sub OnVisibleChanged(e As EventArgs)
    ' Re-syncs the main button with the current selection or fallback each time the control
    ' becomes visible.
    If Visible = True Then
      If SelectedItem Is Nothing Then
        nbItem.Text = Text
        nbItem.Image = Image
      Else
        nbItem.Text = SelectedItem.Text
        nbItem.Image = SelectedItem.Image
      End If
    End If

    MyBase.OnVisibleChanged(e)
    ArrangeControls()
  End Sub
  Protected Overrides Sub OnClientSizeChanged(e As EventArgs)
    MyBase.OnClientSizeChanged(e)
    ArrangeControls()
  End Sub

  Private Sub mPopup_PopupClose(sender As Object, e As EventArgs) Handles mPopup.PopupClose
    ' Disposing and dropping the popup here means the next arrow click builds a fresh one from the
    ' current items.
    mPopup.Dispose()
    mPopup = Nothing
  End Sub

  Public Sub New()
    nbItem = New NiceButton
    nbArrow = NiceControl.CreateSymbolButton("v")

    SuspendLayout()

    nbItem.Anchor = AnchorStyles.None
    nbItem.Checked = False
    nbItem.ContentAlignment = ContentAlignment.MiddleCenter
    nbItem.Image = Nothing
    nbItem.ImageScaleSize = New Size(24, 24)
    nbItem.Location = New Point(0, 0)
    nbItem.Name = "nbItem"
    nbItem.Size = New Size(120, 45)
    nbItem.Style = NiceButton.NiceButtonStyle.Standard
    nbItem.TabIndex = 0
    nbItem.Text = Text
    nbItem.TabStop = False

    ' Both buttons get their final bounds from ArrangeControls, which runs on visibility and
    ' client size changes.
    Controls.Add(nbArrow)
    Controls.Add(nbItem)
    Name = "SplitButton"
    Size = New Size(150, 45)

    ResumeLayout(False)
  End Sub


  ''' <summary>
  ''' The constructor hooks the container's move, resize, mouse-down and leave events and the host
  ''' form's Deactivate, so any of them closes the popup; it needs the SplitButton to already have a
  ''' parent and a form.
  ''' </summary>
  Private Class SplitButtonPopupForm
    Inherits Form

    Public Event PopupClose(sender As Object, e As EventArgs)

    Private WithEvents mParent As SplitButton
    Private mbShown As Boolean = False
    ''' <summary>
    ''' Delays the real close; Close only starts this timer and the tick finishes the work.
    ''' </summary>
    Private WithEvents mTimerClose As New Timer
    ''' <summary>
    ''' Pixel margin around the popup and between entries.
    ''' </summary>
    Private ReadOnly mWhiteSpaceSize As Integer = 2

    Public Sub New(Parent As SplitButton)
      mParent = Parent
      AddHandler mParent.Parent.LocationChanged, AddressOf _CloseEvents
      AddHandler mParent.Parent.SizeChanged, AddressOf _CloseEvents
      AddHandler mParent.Parent.MouseDown, AddressOf _CloseEvents
      AddHandler mParent.Parent.Leave, AddressOf _CloseEvents
      AddHandler mParent.FindForm.Deactivate, AddressOf _CloseEvents

      SetStyle(ControlStyles.Selectable, False)

      mTimerClose.Interval = 25
    End Sub
    Public Sub PopUp()
      ' Screen position of the control, used to place the popup directly below it and widen it by
      ' the margin on each side.
      Dim MyLocationInForm As Point = mParent.PointToScreen(New Point(0, 0))

      ShowInTaskbar = False
      StartPosition = FormStartPosition.Manual
      Left = MyLocationInForm.X - mWhiteSpaceSize
      Top = MyLocationInForm.Y + mParent.Height
      Width = mParent.Width + (mWhiteSpaceSize * 2)
      FormBorderStyle = FormBorderStyle.None
      Font = mParent.Font

      For I As Integer = 0 To mParent.Items.Count - 1
        Dim Item As SplitButtonItem = mParent.Items(I)
        Dim NewItem As New NiceButton
        With NewItem
          .Width = mParent.Width
          .Height = mParent.Height
          .Left = mWhiteSpaceSize
          .ImageScaleSize = mParent.ImageScaleSize
          .ContentAlignment = mParent.ContentAlign
          ' Stacks the entries with margins; with a height of 45, the third entry (I = 2) sits at
          ' 2 * 47 + 2 = 96.
          .Top = ((.Height + mWhiteSpaceSize) * I) + mWhiteSpaceSize
          .Text = Item.Text
          .Style = NiceButton.NiceButtonStyle.CheckButton
          If Item.Equals(mParent.SelectedItem) = True Then .Checked = True
          If Item.Image Is Nothing Then
            .Image = My.Resources.Image_Empty
          Else
            .Image = Item.Image
          End If
          .Tag = Item
          AddHandler .Click, AddressOf _ButtonClick
          AddHandler .MouseDown, AddressOf _MouseDown
        End With

        Controls.Add(NewItem)
      Next
      ' Count times (height plus margin) plus one margin; for example, 3 items of 45 give 143,
      ' leaving 2 pixels below the last entry.
      Height = (mParent.Items.Count * (mParent.Height + mWhiteSpaceSize)) + mWhiteSpaceSize

      NiceControl.SetBackground(Me, NiceControl.ControlType.Control, NiceControl.ControlState.Normal)

      Show(mParent.FindForm)
      mbShown = True
      ' Focus goes back to the SplitButton so its Leave event, handled by _CloseEvents, closes the
      ' popup when focus moves elsewhere.
      mParent.Focus()
    End Sub

    Private Sub _MouseDown(sender As Object, e As EventArgs)
      ' Cancels a close already queued by one of the close events, so a press on an entry is not
      ' lost before its Click sets the selection.
      mTimerClose.Stop()
    End Sub
    Private Sub _ButtonClick(sender As Object, e As EventArgs)
      mParent.SelectedItem = CType(CType(sender, Control).Tag, SplitButtonItem)
      Close()
    End Sub
    Private Sub _CloseEvents(sender As Object, e As EventArgs) Handles mParent.LocationChanged, mParent.Leave
      ' Ignores close events raised before PopUp has shown the form.
      If mbShown = True Then Close()
    End Sub
    Public Overloads Sub Close()
      ' Hides Form.Close, so every close, including one after a click on an entry, goes through
      ' the timer.
      mTimerClose.Start()
    End Sub
    Private Sub mTimerClose_Tick(sender As Object, e As EventArgs) Handles mTimerClose.Tick
      ' Stopping first makes the tick run once; the handlers are then removed, the form closes,
      ' and PopupClose lets the SplitButton dispose it.
      mTimerClose.Stop()

      If mParent.Parent IsNot Nothing Then
        RemoveHandler mParent.Parent.LocationChanged, AddressOf _CloseEvents
        RemoveHandler mParent.Parent.SizeChanged, AddressOf _CloseEvents
        RemoveHandler mParent.Parent.MouseDown, AddressOf _CloseEvents
        RemoveHandler mParent.Parent.Leave, AddressOf _CloseEvents
        RemoveHandler mParent.FindForm.Deactivate, AddressOf _CloseEvents
      End If
      mParent = Nothing

      MyBase.Close()

      RaiseEvent PopupClose(Me, EventArgs.Empty)
    End Sub
  End Class

  ''' <summary>
  ''' An immutable text and image pair; the popup and the main button read it but never change it.
  ''' </summary>
  Public Class SplitButtonItem
    Public Sub New(Text As String, Image As Image)
      _Text = Text
      _Image = Image
    End Sub
    Public ReadOnly Property Text As String
      Get
        Return _Text
      End Get
    End Property
    Public ReadOnly Property Image As Image
      Get
        Return _Image
      End Get
    End Property
    Private _Text As String
    Private _Image As Image
  End Class
  Public Class SplitButtonItemClickEventArgs
    Inherits EventArgs
    Public Sub New(Item As SplitButtonItem)
      _Item = Item
    End Sub
    Public ReadOnly Property Item As SplitButtonItem
      Get
        Return _Item
      End Get
    End Property

    Private _Item As SplitButtonItem
  End Class
End Class
