' Owner-drawn Windows Forms controls built on NiceControl and its brush helpers: a panel filled
' with a cached background brush, a label that wraps its text and scrolls it with a vertical bar,
' a container whose children live in an inner panel measured for two scroll bars, and a text box
' that paints its own text and shows a borderless TextBox only while focused. Each control
' recomputes its layout when size, text, font or visibility change, and then paints from that
' stored layout. Brushes made during a paint are disposed before it ends. The panel's brush lasts
' until the next resize or until its handle is destroyed.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
#Region "Panel"
Public Class NicePanel
  Inherits Panel

#Region "Members"
  ''' <summary>
  ''' Cached background brush, made for the current client rectangle. It is rebuilt on every size
  ''' change, on handle creation and on a type change, and disposed when the handle is destroyed.
  ''' Paint relies on it having been built.
  ''' </summary>
  Dim mBrushBackground As Brush
  Dim mBackgroundType As NiceControl.ControlType = NiceControl.ControlType.Workspace
#End Region

  Public Property BackgroundType() As NiceControl.ControlType
    Get
      Return mBackgroundType
    End Get
    Set(value As NiceControl.ControlType)
      mBackgroundType = value
      ' The brush depends on the type, so it is rebuilt before the repaint that uses it.
      CreateBrush()
      Refresh()
    End Set
  End Property

  Public Sub New()
    ' Double buffering, painting only in WM_PAINT and a full redraw on resize keep the full-area
    ' fill in Paint from flickering.
    DoubleBuffered = True
    SetStyle(ControlStyles.ResizeRedraw, True)
    SetStyle(ControlStyles.AllPaintingInWmPaint, True)
    SetStyle(ControlStyles.UserPaint, True)
    SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
  End Sub

  Private Sub CreateBrush()
    ' The old brush is disposed first, so repeated rebuilds do not pile up GDI objects.
    DeleteBrush()
    ' The brush is made for the client rectangle as it is now and gets Enabled as it is now, which
    ' is why size changes must rebuild it.
    mBrushBackground = NiceControl.CreateBrush(mBackgroundType, NiceControl.ColorType.Background, Me.ClientRectangle, Enabled, NiceControl.ControlState.Normal)
  End Sub

  Private Sub DeleteBrush()
    If mBrushBackground IsNot Nothing Then
      mBrushBackground.Dispose()
      mBrushBackground = Nothing
    End If
  End Sub

  Private Sub NicePanel_ClientSizeChanged(sender As Object, e As EventArgs) Handles Me.ClientSizeChanged
    CreateBrush()
  End Sub

  Private Sub NicePanel_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated
    CreateBrush()
  End Sub

  Private Sub NicePanel_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
    DeleteBrush()
  End Sub

  ' Do it in Paint instead of DoDefaultPaint to make sure custom drawing in derived controls appears below our container
  Private Sub NicePanel_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    ' Only the clip rectangle is filled, but with a brush built for the whole client area, so a
    ' partial repaint matches a full one.
    e.Graphics.FillRectangle(mBrushBackground, e.ClipRectangle)
  End Sub

End Class

#End Region

#Region "Scroll Label"
Public Class NiceScrollLabel
  Inherits NiceControl

#Region "Members"
  ''' <summary>
  ''' Child scroll bar whose Value is the number of pixels the text is shifted upward.
  ''' </summary>
  Dim WithEvents mVScroll As New NiceVScrollBar
  ''' <summary>
  ''' Where the text is drawn: the measured wrapped size plus one pixel, with Y set to minus the
  ''' scroll value. A zero width means it has not been measured yet.
  ''' </summary>
  Dim mTextRect As Rectangle
#End Region

  Public Sub New()
    MyBase.New(NiceControl.ControlType.Control, False)
    Controls.Add(mVScroll)
  End Sub

  Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
    MyBase.OnPaint(e)
    ' The first paint can come before Arrange has measured the text.
    If mTextRect.Width = 0 Then Arrange()
    Dim ForegroundBrush As Brush = CreateForegroundBrush(mTextRect)
    ' DrawString wraps within the rectangle's width and the client area clips the rest, so a
    ' negative Y shows a later part of the text.
    e.Graphics.DrawString(Text, Font, ForegroundBrush, mTextRect)
    ForegroundBrush.Dispose()
  End Sub

  Protected Overrides Sub OnTextChanged(e As System.EventArgs)
    ' Layout is recomputed before the base notification, so handlers and the repaint see the new
    ' text rectangle.
    Arrange()
    MyBase.OnTextChanged(e)
  End Sub

  Protected Overrides Sub OnFontChanged(e As System.EventArgs)
    Arrange()
    MyBase.OnFontChanged(e)
  End Sub

  Protected Overrides Sub OnClientSizeChanged(e As System.EventArgs)
    Arrange()
    MyBase.OnClientSizeChanged(e)
  End Sub

  Protected Overrides Sub OnVisibleChanged(e As System.EventArgs)
    Arrange()
    MyBase.OnVisibleChanged(e)
  End Sub

  ''' <summary>
  ''' Measures the text wrapped to the client width. If it fits, the bar is hidden and reset.
  ''' Otherwise the text is measured again at the narrower width beside the bar, the bar is docked
  ''' to the right edge, and its range is set from the overflow. Example: 300 pixels of text in a
  ''' label 100 pixels high gives Maximum 201 and LargeChange 100.
  ''' </summary>
  Private Sub Arrange()
    ' Hidden labels are not measured. OnVisibleChanged calls this again when the label is shown,
    ' and OnPaint catches a first paint that finds the rectangle unmeasured.
    If Visible Then
      Dim Graphics As Graphics = CreateGraphics()
      Dim TextSize As SizeF = Graphics.MeasureString(Text, Font, Me.ClientRectangle.Width)
      If TextSize.Height <= ClientRectangle.Height Then
        mVScroll.Visible = False
        ' Resetting the value puts the text back at Y 0 once the bar goes away.
        mVScroll.Value = 0
      Else
        TextSize = Graphics.MeasureString(Text, Font, Me.ClientRectangle.Width - mVScroll.Width)
        mVScroll.Left = ClientRectangle.Width - mVScroll.Width
        mVScroll.Top = 0
        mVScroll.Height = ClientRectangle.Height
        mVScroll.Maximum = CInt(TextSize.Height) + 1 - ClientRectangle.Height
        mVScroll.LargeChange = ClientRectangle.Height
        mVScroll.Visible = True
      End If
      ' Built after the bar's value is settled, so the offset follows the current scroll position.
      mTextRect = New Rectangle(0, -mVScroll.Value, CInt(TextSize.Width + 1), CInt(TextSize.Height + 1))
      Graphics.Dispose()
    End If
  End Sub

  Private Sub ScrollLabel_DefaultPaint(sender As Object, e As DefaultPaintEventArgs) Handles Me.DefaultPaint
    ' Only the base background is drawn here. OnPaint draws the text itself so it can be shifted
    ' by the scroll value.
    e.DrawBackground = True
    e.DrawImage = False
    e.DrawText = False
  End Sub

  Private Sub mVScroll_ValueChanged(sender As System.Object, e As System.EventArgs) Handles mVScroll.ValueChanged
    ' Scrolling changes only the offset; the size measured by Arrange stays as it is.
    mTextRect.Y = -mVScroll.Value
    Refresh()
  End Sub

End Class

#End Region

#Region "Scrollable Control"
Public Class NiceScrollableControl
  Inherits NiceControl
  Implements IContainerControl

#Region "Members"
  Private mActiveControl As Control
  Dim mScrollBars As ScrollBar = ScrollBar.Both
  Dim WithEvents mVScroll As NiceVScrollBar
  Dim WithEvents mHScroll As NiceHScrollbar
  Dim WithEvents mContainer As Panel
  ''' <summary>
  ''' Disabled blank button that fills the corner square between the two bars when both are shown.
  ''' </summary>
  Dim mCover As NiceButton
  ''' <summary>
  ''' Visible area left after the shown bars are taken away. The shadowing ClientRectangle returns
  ''' it, so every size calculation in this class uses it rather than the full base area.
  ''' </summary>
  Dim mClientRectangle As Rectangle
#End Region

  Public Enum ScrollBar
    None
    Horizontal
    Vertical
    Both
  End Enum

#Region "Construction"

  Public Sub New()
    Init()
  End Sub

  Public Sub New(Type As NiceControl.ControlType, Interactive As Boolean)
    MyBase.New(Type, Interactive)
    Init()
  End Sub
#End Region

#Region "Properties"
  Public Property ScrollBars() As ScrollBar
    Get
      Return mScrollBars
    End Get
    Set(value As ScrollBar)
      If value <> mScrollBars Then
        mScrollBars = value
        ArrangeScrollBars()
      End If
    End Set
  End Property

  ''' <summary>
  ''' Shadows is not virtual, so callers holding this type get the area inside the bars, while
  ''' callers using a base-type reference still get the full area.
  ''' </summary>
  Public Shadows ReadOnly Property ClientRectangle As Rectangle
    Get
      Return mClientRectangle
    End Get
  End Property

  ''' <summary>
  ''' Controls added through this type go into the inner panel, which is how ControlAdded hooks
  ''' them. The bars and the cover stay in MyBase.Controls.
  ''' </summary>
  Public Shadows ReadOnly Property Controls As Control.ControlCollection
    Get
      Return mContainer.Controls
    End Get
  End Property

  Public ReadOnly Property ContentSize() As Size
    Get
      Return mContainer.Size
    End Get
  End Property

#Region "IContainerControl"
  Public Shadows Property ActiveControl() As System.Windows.Forms.Control Implements System.Windows.Forms.IContainerControl.ActiveControl
    Get
      Return mActiveControl
    End Get
    Set(value As System.Windows.Forms.Control)
      ' Setting only focuses the control. mActiveControl is updated afterwards by the child's
      ' GotFocus handler. Controls that are not direct children of the inner panel are ignored.
      If Controls.Contains(value) Then
        value.Focus()
      End If
    End Set
  End Property

  Public Function ActivateControl(active As System.Windows.Forms.Control) As Boolean Implements System.Windows.Forms.IContainerControl.ActivateControl
    ' Disabled controls, and controls outside the inner panel, are refused with False.
    If Controls.Contains(active) AndAlso active.Enabled Then
      active.Focus()
      Return True
    Else
      Return False
    End If
  End Function
#End Region

#End Region

#Region "Child Control Events"

  Private Sub Child_SizeChanged(sender As Object, e As EventArgs)
    SetContentSize()
  End Sub

  Private Sub Child_LocationChanged(sender As Object, e As EventArgs)
    SetContentSize()
  End Sub

  Private Sub Child_GotFocus(sender As Object, e As EventArgs)
    ' Focus tracking depends on the handlers added in mContainer_ControlAdded.
    mActiveControl = CType(sender, Control)
  End Sub

  Private Sub Child_LostFocus(sender As Object, e As EventArgs)
    ' Cleared only if the control losing focus is the tracked one, so a late LostFocus from
    ' another child cannot wipe a newer active control.
    If mActiveControl Is sender Then
      mActiveControl = Nothing
    End If
  End Sub

#End Region

#Region "Scroll control events"
  Protected Overrides Sub OnClientSizeChanged(e As EventArgs)
    ' The bars are laid out first because SetContentSize reads mClientRectangle, which
    ' ArrangeScrollBars computes.
    ArrangeScrollBars()
    SetContentSize()
    MyBase.OnClientSizeChanged(e)
  End Sub
#End Region

#Region "Container Events"

  Private Sub mContainer_ControlAdded(sender As Object, e As ControlEventArgs) Handles mContainer.ControlAdded
    ' Each child is watched for size and position changes, which resize the content, and for
    ' focus, which sets the active control. ControlRemoved takes off exactly these handlers.
    AddHandler e.Control.SizeChanged, AddressOf Child_SizeChanged
    AddHandler e.Control.LocationChanged, AddressOf Child_LocationChanged
    AddHandler e.Control.GotFocus, AddressOf Child_GotFocus
    AddHandler e.Control.LostFocus, AddressOf Child_LostFocus
    SetContentSize()
    ' The inner panel's event is raised again as this control's own ControlAdded.
    MyBase.OnControlAdded(e)
  End Sub

  Private Sub mContainer_ControlRemoved(sender As Object, e As ControlEventArgs) Handles mContainer.ControlRemoved
    RemoveHandler e.Control.SizeChanged, AddressOf Child_SizeChanged
    RemoveHandler e.Control.LocationChanged, AddressOf Child_LocationChanged
    RemoveHandler e.Control.GotFocus, AddressOf Child_GotFocus
    RemoveHandler e.Control.LostFocus, AddressOf Child_LostFocus
    SetContentSize()
    MyBase.OnControlRemoved(e)
  End Sub
#End Region

#Region "Initialization"
  Private Sub Init()
    SetStyle(ControlStyles.ContainerControl, True)

    mVScroll = New NiceVScrollBar
    mHScroll = New NiceHScrollbar
    ' Empty and disabled, so it only fills the corner and takes no clicks.
    mCover = CreateSymbolButton("")
    mCover.Enabled = False

    mContainer = New Panel
    ' Transparent, so this control's own background shows through the inner panel.
    mContainer.BackColor = System.Drawing.Color.Transparent
    mContainer.Left = 0
    mContainer.Top = 0

    MyBase.Controls.Add(mVScroll)
    MyBase.Controls.Add(mHScroll)
    MyBase.Controls.Add(mCover)
    MyBase.Controls.Add(mContainer)

    ' Same order as in OnClientSizeChanged: bars first, then the content size measured against the
    ' resulting area.
    ArrangeScrollBars()
    SetContentSize()
  End Sub
#End Region

#Region "Adjust the position and size of the scroll bars and the container's client rectangle based on the ScrollBars property"
  Private Sub ArrangeScrollBars()
    ' Each case decides which bars show and where, then derives mClientRectangle from them.
    ' Example for Both, with a 200 by 100 client and bars 17 pixels thick: the vertical bar sits
    ' at X 183 with height 83, the horizontal bar at Y 83 with width 183, the cover in the
    ' lower-right corner, and the visible area is 183 by 83.
    Select Case mScrollBars
      Case ScrollBar.None
        mVScroll.Visible = False
        mHScroll.Visible = False
        mCover.Visible = False
        mClientRectangle = MyBase.ClientRectangle
      Case ScrollBar.Vertical
        mVScroll.Top = 0
        mVScroll.Left = MyBase.ClientRectangle.Width - mVScroll.Width
        mVScroll.Height = MyBase.ClientRectangle.Height
        mVScroll.Visible = True
        mHScroll.Visible = False
        mCover.Visible = False
        mClientRectangle = New Rectangle(0, 0, mVScroll.Left, mVScroll.Height)
      Case ScrollBar.Horizontal
        mHScroll.Left = 0
        mHScroll.Top = MyBase.ClientRectangle.Height - mHScroll.Height
        mHScroll.Width = MyBase.ClientRectangle.Width
        mHScroll.Visible = True
        mVScroll.Visible = False
        mCover.Visible = False
        mClientRectangle = New Rectangle(0, 0, mHScroll.Width, mHScroll.Top)
      Case ScrollBar.Both
        mVScroll.Top = 0
        mVScroll.Left = MyBase.ClientRectangle.Width - mVScroll.Width
        mVScroll.Height = MyBase.ClientRectangle.Height - mHScroll.Height
        mHScroll.Left = 0
        mHScroll.Top = MyBase.ClientRectangle.Height - mHScroll.Height
        mHScroll.Width = MyBase.ClientRectangle.Width - mVScroll.Width
        mCover.Top = MyBase.ClientRectangle.Height - mCover.Height
        mCover.Left = MyBase.ClientRectangle.Width - mCover.Width
        mVScroll.Visible = True
        mHScroll.Visible = True
        mCover.Visible = True
        mClientRectangle = New Rectangle(0, 0, mHScroll.Width, mVScroll.Height)
    End Select
  End Sub
#End Region

#Region "Set the size of the container control based on the size and location of the controls it contains"
  ''' <summary>
  ''' Takes the bounding box of all inner-panel children and grows it to at least the visible area.
  ''' If that size or the visible area changed, it resizes the panel and resets both bars: Maximum
  ''' is the overflow, LargeChange is the visible size, and Value is how far children reach past the
  ''' left or top edge. Example: children spanning X -20 to 250 in a view 200 wide give width 270,
  ''' Maximum 70 and Value 20.
  ''' </summary>
  Private Sub SetContentSize()
    Dim MinLeft As Integer = Integer.MaxValue
    Dim MaxRight As Integer = -2147483646
    Dim MinTop As Integer = Integer.MaxValue
    Dim MaxBottom As Integer = -2147483646
    Dim NewWidth As Integer = 0
    Dim NewHeight As Integer = 0

    ' With no children the size stays 0 and is raised to the visible area below. MinLeft and
    ' MinTop keep Integer.MaxValue, so both bar values become 0.
    If Controls.Count > 0 Then
      For Each Child As Control In Controls
        If Child.Left < MinLeft Then
          MinLeft = Child.Left
        End If
        If Child.Left + Child.Width > MaxRight Then
          MaxRight = Child.Left + Child.Width
        End If
        If Child.Top < MinTop Then
          MinTop = Child.Top
        End If
        If Child.Top + Child.Height > MaxBottom Then
          MaxBottom = Child.Top + Child.Height
        End If
      Next
      NewWidth = MaxRight - MinLeft
      NewHeight = MaxBottom - MinTop
    End If

    If NewWidth < ClientRectangle.Width Then
      NewWidth = ClientRectangle.Width
    End If
    If NewHeight < ClientRectangle.Height Then
      NewHeight = ClientRectangle.Height
    End If
    ' The bars are only reset when the content or the view size actually changes, so moving a
    ' child inside the same bounds keeps the scroll position.
    If (NewWidth <> mContainer.Width) Or (NewHeight <> mContainer.Height) Or (mHScroll.LargeChange <> ClientRectangle.Width) Or (mVScroll.LargeChange <> ClientRectangle.Height) Then
      mContainer.Width = NewWidth
      mContainer.Height = NewHeight
      mHScroll.Maximum = mContainer.Width - ClientRectangle.Width
      mHScroll.LargeChange = ClientRectangle.Width
      If MinLeft < 0 Then
        mHScroll.Value = -MinLeft
      Else
        mHScroll.Value = 0
      End If
      mVScroll.Maximum = mContainer.Height - ClientRectangle.Height
      mVScroll.LargeChange = ClientRectangle.Height
      If MinTop < 0 Then
        mVScroll.Value = -MinTop
      Else
        mVScroll.Value = 0
      End If
    End If
  End Sub
#End Region

End Class
#End Region

#Region "Text Box"
''' <summary>
''' Paints its own text and shows a borderless TextBox over it only while it has focus. Typed text
''' flows from the inner box into Text, and Text set from outside flows into the box.
''' </summary>
Public Class NiceTextBox
  Inherits NiceControl

#Region "Members"

  ''' <summary>
  ''' Inner editor. It is hidden until focus arrives, and it is disposed and set to Nothing when the
  ''' handle is finally destroyed.
  ''' </summary>
  Private WithEvents mText As TextBox
  ''' <summary>
  ''' True from the focus that shows the inner box until the box has taken the focus.
  ''' </summary>
  Private mbShowing As Boolean
  ''' <summary>
  ''' True while a change typed into the inner box is passed on.
  ''' </summary>
  Private mbTextChanging As Boolean

#End Region

  Public Shadows Property Text As String
    Get
      Return MyBase.Text
    End Get
    Set(value As String)
      MyBase.Text = value
      ' Comparing with the box's text keeps the two Text setters from writing into each other in a
      ' loop.
      If value <> mText.Text Then
        If mbTextChanging Then
          ' Written while the inner box reports a change of its own, the box would report that
          ' change again, so the value is written back once the box is done.
          BeginInvoke(New MethodInvoker(AddressOf SyncText))
        Else
          mText.Text = value
        End If
      End If
      Refresh()
    End Set
  End Property

  Public Property TextAlignment() As ContentAlignment
    Get
      Return ContentAlignment
    End Get
    Set(value As ContentAlignment)
      If value <> ContentAlignment Then
        ContentAlignment = value
        ' The TextBox can take only horizontal alignment. Vertical alignment is done by placing
        ' the box in ArrangeTextBox.
        mText.TextAlign = StringHelper.HorizontalAlignment(ContentAlignment)
        ArrangeTextBox()
      End If
    End Set
  End Property

  Public Property SelectionStart() As Integer
    Get
      Return mText.SelectionStart
    End Get
    Set(value As Integer)
      mText.SelectionStart = value
    End Set
  End Property

  Public Property SelectionLength() As Integer
    Get
      Return mText.SelectionLength
    End Get
    Set(value As Integer)
      mText.SelectionLength = value
    End Set
  End Property

  Public Property SelectedText() As String
    Get
      Return mText.SelectedText
    End Get
    Set(value As String)
      mText.SelectedText = value
    End Set
  End Property


#Region "Constructor"

  Public Sub New()
    MyBase.New(NiceControl.ControlType.Edit, True)
    mText = New TextBox
    mText.BorderStyle = BorderStyle.None
    ' The box uses the focused background color, and OnPaint also uses that color while focused,
    ' so the box and its surround match.
    mText.BackColor = NiceControl.GetColor(ControlType.Edit, ColorType.Background, ControlState.Focus, ColorShade.Medium, True)
    mText.Visible = False
    Controls.Add(mText)
    ' Uses the TextBox's cursor, so the pointer looks the same before the box is shown.
    Cursor = mText.Cursor
    ' Goes through the property setter, which also aligns and places the box when the value
    ' differs from the current one.
    TextAlignment = ContentAlignment.MiddleLeft
  End Sub

#End Region

  Private Sub ArrangeTextBox()
    ' The vertical position follows the alignment's vertical part. Horizontally, the box spans the
    ' client width minus the inner margins and is offset two pixels right. Example: a client 30
    ' high and a box 20 high, centered, put the box at Y 5.
    Select Case StringHelper.VerticalPart(ContentAlignment)
      Case StringAlignment.Near
        mText.Top = InnerMarginY
      Case StringAlignment.Center
        mText.Top = (ClientRectangle.Height - mText.Height) \ 2
      Case StringAlignment.Far
        mText.Top = ClientRectangle.Height - mText.Height - InnerMarginY
    End Select
    mText.Width = ClientRectangle.Width - 2 * InnerMarginX - 3
    mText.Left = InnerMarginX + 2
  End Sub

  Protected Overrides Sub OnPaint(e As PaintEventArgs)
    ' Background
    Dim BackgroundBrush As Brush
    ' While either this control or the box has focus, the background takes the box's color, so the
    ' shown box blends in.
    If Focused Or mText.Focused Then
      BackgroundBrush = New SolidBrush(mText.BackColor)
    Else
      BackgroundBrush = CreateBrush(ControlType.Edit, ColorType.Background, ClientRectangle, Enabled, State)
    End If
    e.Graphics.FillRectangle(BackgroundBrush, ClientRectangle)
    BackgroundBrush.Dispose()

    ' Text
    Dim ForegroundBrush As Brush = CreateBrush(ControlType.Edit, ColorType.Foreground, ClientRectangle, Enabled, State)
    ' The measured, unwrapped text size is placed in the client area according to the alignment.
    Dim TextRectangle As Rectangle = AlignContent(e.Graphics.MeasureString(Text, Font), ClientRectangle, ContentAlignment)
    e.Graphics.DrawString(Text, Font, ForegroundBrush, TextRectangle)
    ForegroundBrush.Dispose()
    MyBase.OnPaint(e)
  End Sub

  Private Sub OnFocus()
    ' Focus arriving here while the inner box is already showing, but not focused, is passed on to
    ' the previous control in tab order instead of back into the box. Focus that arrives again
    ' while the box is being shown belongs to the same change: the box takes the focus once that
    ' change is done.
    If mbShowing Then
      Return
    ElseIf mText.Visible And Not mText.Focused Then
      Parent.SelectNextControl(Me, False, True, True, True)
    Else
      mbShowing = True
      mText.Visible = True
      ' Deferred with BeginInvoke, so the box is focused after the current focus change has
      ' finished rather than during it.
      BeginInvoke(New MethodInvoker(AddressOf FocusText))
      Refresh()
    End If
  End Sub

  Private Sub FocusText()
    ' mText is Nothing once the form has closed in the meantime.
    If mText IsNot Nothing Then mText.Focus()
    ' Cleared even when the box is gone, so the next focus is handled again.
    mbShowing = False
  End Sub

  Protected Overrides Sub OnGotFocus(e As EventArgs)
    OnFocus()
    MyBase.OnGotFocus(e)
  End Sub

  Protected Overrides Sub OnEnter(e As System.EventArgs)
    OnFocus()
    MyBase.OnEnter(e)
  End Sub

  Protected Overrides Sub OnLeave(e As System.EventArgs)
    MyBase.OnLeave(e)
    ' Hiding the box lets the painted text show again. Clearing mbShowing lets the next focus show
    ' the box anew.
    mbShowing = False
    mText.Visible = False
  End Sub

  Protected Overrides Sub OnMouseDown(e As System.Windows.Forms.MouseEventArgs)
    MyBase.OnMouseDown(e)
    If e.Button = Windows.Forms.MouseButtons.Left Then
      ' A left click focuses the box directly; the box's focus events then bring this control
      ' through OnFocus.
      mText.Focus()
      ' Pending messages are processed so the focus change shows the inner box at once.
      Application.DoEvents()
    End If
  End Sub

  Protected Overrides Sub OnClientSizeChanged(e As System.EventArgs)
    ' mText is Nothing before the constructor creates it and after the handle has been destroyed.
    If mText IsNot Nothing Then
      ArrangeTextBox()
    End If
    MyBase.OnClientSizeChanged(e)
  End Sub

  Protected Overrides Sub OnVisibleChanged(e As System.EventArgs)
    If Visible Then
      ' Placement is redone on showing, since the client size may have changed while the control
      ' was hidden.
      ArrangeTextBox()
    End If
    MyBase.OnVisibleChanged(e)
  End Sub

  Protected Overrides Sub DestroyHandle()
    ' A handle that is only being recreated keeps its inner box.
    If Not RecreatingHandle Then
      ' Once disposed, the box is set to Nothing, which FocusText and SyncText check for.
      mText.Dispose()
      mText = Nothing
    End If
    MyBase.DestroyHandle()
  End Sub

  Private Sub mText_KeyPress(sender As Object, e As KeyPressEventArgs) Handles mText.KeyPress
    ' Keys typed into the inner box are passed on as this control's KeyPress, so its handlers can
    ' drop them.
    OnKeyPress(e)
  End Sub

  Private Sub mText_TextChanged(sender As System.Object, e As System.EventArgs) Handles mText.TextChanged
    ' Skipped when the values already match, as they do right after the Text setter has written
    ' into the box.
    If Text <> mText.Text Then
      ' The flag makes the Text setter defer any write back to the box. This control's TextChanged
      ' is then raised with the box's event arguments.
      mbTextChanging = True
      Text = mText.Text
      MyBase.OnTextChanged(e)
      mbTextChanging = False
    End If
  End Sub

  Private Sub SyncText()
    ' Runs after the box's change event has finished, and copies the latest Text only if the box
    ' still differs.
    If mText IsNot Nothing AndAlso mText.Text <> Text Then mText.Text = Text
  End Sub


End Class
#End Region
