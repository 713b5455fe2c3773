' Provides an abstract owner-drawn base control whose colors come from application settings and
' are shaded by a flags state built from selection, focus and mouse input. Shared helpers turn a
' control type, color role, state and shade into a color through GetColor and ModifyColor.
' CreateBrush turns that color into a diagonal gradient brush, which OnPaint and DrawBackground
' use. Input overrides and child-control handlers update mMouseState and then call SetState, which
' recomputes mState and repaints only when the state changes. BeginUpdate and EndUpdate bracket
' batches of changes: while the counter is above zero, Refresh only records a request and OnPaint
' draws nothing, and the last EndUpdate issues a single repaint.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Subclasses pick a ControlType, which selects the settings entries the colors are read from, and
''' may handle DefaultPaint to change or cancel the standard drawing.
''' </summary>
Public MustInherit Class NiceControl
Inherits Control

#Region " Events "

''' <summary>
''' Raised at the start of each OnPaint that is not suppressed by BeginUpdate. Handlers may set
''' Cancel to skip all default drawing, clear the Draw flags, switch ContentDraw, or replace
''' ContentRectangle to change the drawn area.
''' </summary>
Public Event DefaultPaint As DefaultPaintEventHandler

#End Region

#Region " Constructor "

''' <summary>
'''   Initializes a new instance of the <see cref="NiceControl"/> class.
''' </summary>
Public Sub New()
MyBase.New()

Me.DoubleBuffered = True
mInteractive = True
' Defaults to the generic Control color set and to interactive, so the control is selectable and
' shows mouse states; mAccessKey keeps Keys.None here.
mType = ControlType.Control
' NoWrap with ellipsis trimming keeps text on one line, so text wider than the layout rectangle
' given to DrawString is cut with an ellipsis.
mStringFormat = New StringFormat() With {
  .FormatFlags = StringFormatFlags.NoWrap,
  .Trimming = StringTrimming.EllipsisCharacter}

' Must run after mInteractive is assigned, because the Selectable style is taken from it.
SetControlStyle()
End Sub

''' <summary>
'''   Initializes a new instance of the <see cref="NiceControl"/> class.
''' </summary>
''' <param name = "Type"></param>
''' <param name = "Interactive"></param>
Public Sub New(Type As ControlType, Interactive As Boolean)
MyBase.New()

Me.DoubleBuffered = True
mInteractive = Interactive
mType = Type
mStringFormat = New StringFormat() With {
  .FormatFlags = StringFormatFlags.NoWrap,
  .Trimming = StringTrimming.EllipsisCharacter}

SetControlStyle()
End Sub

''' <summary>
'''   Initializes a new instance of the <see cref="NiceControl"/> class.
''' </summary>
''' <param name = "Type"></param>
''' <param name = "Interactive"></param>
''' <param name = "AccessKey"></param>
Public Sub New(Type As ControlType, Interactive As Boolean, AccessKey As Windows.Forms.Keys)
MyBase.New()

Me.DoubleBuffered = True
' Key that acts like a left click while the control receives key events: pressing it shows the
' pressed state and releasing it raises Click.
mAccessKey = AccessKey
mInteractive = Interactive
mType = Type
mStringFormat = New StringFormat() With {
  .FormatFlags = StringFormatFlags.NoWrap,
  .Trimming = StringTrimming.EllipsisCharacter}

SetControlStyle()
End Sub

#End Region

#Region " Shared Methods "

''' <summary>
'''   Creates a symbol button.
''' </summary>
''' <param name = "Symbol">The symbol.</param>
''' <returns></returns>
Public Shared Function CreateSymbolButton (Symbol As String) As NiceButton
' Returns a non-tab-stop button of the fixed 19×19 symbol size that uses the shared symbol font,
' so Symbol is drawn as a glyph of that font.
Return New NiceButton With {
.TabStop = False,
.Left = 0,
.Size = SymbolButtonSize,
.Font = SymbolFont,
.Text = Symbol}
End Function

''' <summary>
'''   Aligns the content.
''' </summary>
''' <param name = "ContentSize">Size of the content.</param>
''' <param name = "ContainerRect">The container rect.</param>
''' <param name = "Alignment">The alignment.</param>
''' <returns></returns>
Public Shared Function AlignContent (ContentSize As SizeF, ContainerRect As Rectangle, Alignment As ContentAlignment) As Rectangle
' The measured size is rounded and widened by one pixel so the rectangle covers the fractional
' size; for example 40.6×13.2 becomes 42×14 (CInt gives 41 and 13, then +1 each).
Dim newRect As New Rectangle(0, 0, CInt(ContentSize.Width) + 1, CInt(ContentSize.Height) + 1)

' StringHelper splits the alignment into horizontal and vertical parts. Near keeps InnerMarginX
' from the left, Far keeps it from the right, and Center uses integer division; a container at
' Left 10 with Width 100 and a centered width of 42 gives X = (100-42)\2+10 = 39.
Select Case StringHelper.HorizontalPart(Alignment)
  Case StringAlignment.Near
    newRect.X = InnerMarginX + ContainerRect.Left
  Case StringAlignment.Center
    newRect.X = (ContainerRect.Width - newRect.Width) \ 2 + ContainerRect.Left
  Case StringAlignment.Far
    newRect.X = ContainerRect.Width - InnerMarginX - newRect.Width + ContainerRect.Left
End Select

Select Case StringHelper.VerticalPart(Alignment)
  Case StringAlignment.Near
    newRect.Y = InnerMarginY + ContainerRect.Top
  Case StringAlignment.Center
    ' Vertical centering shifts one extra pixel down; a container at Top 0 with Height 20 and a
    ' content height of 14 gives Y = (20-14)\2+1 = 4.
    newRect.Y = (ContainerRect.Height - newRect.Height) \ 2 + 1 + ContainerRect.Top
  Case StringAlignment.Far
    newRect.Y = ContainerRect.Height - InnerMarginY - newRect.Height + ContainerRect.Top
End Select

Return newRect
End Function

''' <summary>
'''   Sets the background of a control to be compatible with
'''   the current skin scheme.
''' </summary>
''' <param name = "Control">The control.</param>
''' <param name = "ControlType">Type of the control.</param>
''' <param name = "ControlState">State of the control.</param>
Public Shared Sub SetBackground (Control As Control,
                               ControlType As ControlType,
                               ControlState As ControlState)
' Paints the gradient for the whole client area into a new bitmap and assigns it as
' BackgroundImage, so the bitmap stays in use by the control after this method returns. A client
' area of zero width or height makes the Bitmap constructor throw.
Dim backImage As New Bitmap(Control.ClientRectangle.Width, Control.ClientRectangle.Height)
Dim backGraphics As Graphics = Graphics.FromImage(backImage)

Dim brush As Brush =
    CreateBrush(ControlType, ColorType.Background, Control.ClientRectangle, Control.Enabled, ControlState)
backGraphics.FillRectangle(brush, Control.ClientRectangle)
brush.Dispose()

backGraphics.Dispose()

Control.BackgroundImage = backImage
End Sub

''' <summary>
'''   Creates the background brush for a certain control.
''' </summary>
''' <param name = "ControlType">The type.</param>
''' <param name = "ColorType">The type.</param>
''' <param name = "Rectangle">The rectangle.</param>
''' <param name = "Enabled">If the control is enabled.</param>
''' <param name = "State">The state.</param>
''' <param name = "Alpha">The alpha.</param>
''' <returns></returns>
Public Shared Function CreateBrush (ControlType As ControlType,
                                  ColorType As ColorType,
                                  Rectangle As Rectangle,
                                  Enabled As Boolean,
                                  State As ControlState,
                                  Alpha As Byte) As LinearGradientBrush
' Both gradient ends take the given alpha, which replaces the alpha of the settings color. The
' Light shade is the start color and the Dark shade the end, running from top-left to
' bottom-right.
Return New LinearGradientBrush(Rectangle,
                                    Color.FromArgb(Alpha,
                                                   GetColor(ControlType, ColorType, State, ColorShade.Light,
                                                            Enabled)),
                                    Color.FromArgb(Alpha,
                                                   GetColor(ControlType, ColorType, State, ColorShade.Dark,
                                                            Enabled)),
                                    LinearGradientMode.ForwardDiagonal)
End Function

''' <summary>
'''   Creates the background brush for a certain control.
''' </summary>
''' <param name = "ControlType">The type.</param>
''' <param name = "ColorType">The type.</param>
''' <param name = "Rectangle">The rectangle.</param>
''' <param name = "Enabled">If the control is enabled.</param>
''' <param name = "State">The state.</param>
''' <returns></returns>
Public Shared Function CreateBrush (ControlType As ControlType,
                                  ColorType As ColorType,
                                  Rectangle As Rectangle,
                                  Enabled As Boolean,
                                  State As ControlState) As LinearGradientBrush
' The gradient is the same as the overload above, but the colors keep their own alpha.
Return New LinearGradientBrush(Rectangle,
                               GetColor(ControlType, ColorType, State, ColorShade.Light, Enabled),
                               GetColor(ControlType, ColorType, State, ColorShade.Dark, Enabled),
                               LinearGradientMode.ForwardDiagonal)
End Function

''' <summary>
'''   Creates a LinearGradientBrush with a specified base color.
''' </summary>
''' <param name = "BaseColor">Color of the base.</param>
''' <param name = "Rectangle">The rectangle.</param>
''' <returns></returns>
Public Shared Function CreateBrush (BaseColor As Color, Rectangle As Rectangle) As Brush
' Runs from 25 lighter to 25 darker than BaseColor on each RGB channel; a base of (100,150,200)
' runs from (125,175,225) to (75,125,175). It is used for custom back and fore colors.
Return New LinearGradientBrush(Rectangle,
                               ModifyColor(BaseColor, 25),
                               ModifyColor(BaseColor, -25),
                               LinearGradientMode.ForwardDiagonal)
End Function

''' <summary>
'''   Gets a certain color, based on the parameters.
''' </summary>
''' <param name = "ControlType">Type of the control.</param>
''' <param name = "ColorType">The ColorType.</param>
''' <param name = "State">The state.</param>
''' <param name = "Shade">The shade.</param>
''' <param name = "Enabled">
'''   if set to <c>true</c> the color for
'''   a enabled control is loaded; otherwise for a disabled control.
''' </param>
''' <returns></returns>
Public Shared Function GetColor (ControlType As ControlType,
                               ColorType As ColorType,
                               State As ControlState,
                               Shade As ColorShade,
                               Enabled As Boolean) As Color
Dim key As String = ControlType & "." & ColorType & "." & State & "." & Shade & "." & Enabled
scColors.Clear()

'Check if "raw" color already exists
If scColors.Contains(key) Then
  Return scColors(key)
End If

'Load "raw" color from settings
Dim Identifier As String = "Draw_" & ControlType.ToString & "_" & ColorType.ToString
' Only the Selected flag changes which setting is read, adding the suffix _Selected; for example,
' a selected Button background reads Draw_Button_Background_Selected. The other flags only change
' brightness.
If (State And ControlState.Selected) = ControlState.Selected Then
  Identifier = Identifier & "_Selected"
End If
Dim Color As Color
Try
  ' Any failure while reading the setting, such as a missing name or a value that is not a Color,
  ' falls back to the system control color.
  Color = My.Settings.Item(Identifier)
Catch ex As Exception
  Color = SystemColors.Control
End Try

'Compute modification to be applied to the "raw" color
Dim Amount As Integer = 0
' The flag offsets add up: Focus gives -20, MouseOver +25 and MouseDown -25, so a focused and
' hovered control gets +5.
If (State And ControlState.Focus) = ControlState.Focus Then
  Amount -= 20
End If

If (State And ControlState.MouseOver) = ControlState.MouseOver Then
  Amount += 25
End If

If (State And ControlState.MouseDown) = ControlState.MouseDown Then
  Amount -= 25
End If

' A disabled control discards all state offsets and moves toward mid-gray instead. Colors whose
' channel sum is under 384 (about half of 765) are lightened by 40, and others are darkened by 40.
If (Enabled = False) Then
  ' R is converted to Integer first so the sum is computed as Integer and not limited to the Byte
  ' range.
  If CInt(Color.R) + Color.G + Color.B < 384 Then
    Amount = 40
  Else
    Amount = -40
  End If
End If

'Compute shade to be applied to the "raw" color
Select Case Shade
  ' The shade adds a final ±25, and Medium adds nothing. For example, an enabled, focused, Light
  ' request on (100,100,100) gets -20+25 = +5 and becomes (105,105,105).
  Case ColorShade.Light
    Amount += 25
  Case ColorShade.Dark
    Amount -= 25
End Select

'Apply modifications
Color = ModifyColor(Color, Amount)

'Save the resulting color in that collection, then return it
scColors.Add(Color, key)
Return Color
End Function

''' <summary>
'''   Modifies a Color’s RGB values with the specified amount.
''' </summary>
''' <param name = "Color">The Color.</param>
''' <param name = "Amount">The amount.</param>
''' <returns></returns>
Public Shared Function ModifyColor (Color As Color, Amount As Integer) As Color
' Each channel is shifted by the same amount and clamped to 0..255, and alpha is kept;
' (250,10,128) with +20 gives (255,30,148).
Dim iChannel As Integer = Color.R + Amount
If iChannel > 255 Then
  iChannel = 255
End If
If iChannel < 0 Then
  iChannel = 0
End If
Dim R As Integer = iChannel

iChannel = Color.G + Amount
If iChannel > 255 Then
  iChannel = 255
End If
If iChannel < 0 Then
  iChannel = 0
End If
Dim G As Integer = iChannel

iChannel = Color.B + Amount
If iChannel > 255 Then
  iChannel = 255
End If
If iChannel < 0 Then
  iChannel = 0
End If
Dim B As Integer = iChannel

Return Color.FromArgb(Color.A, R, G, B)
End Function

#End Region

#Region " Enums "

#Region " ControlType / ColorType / ControlState "

''' <summary>
''' Member names go into settings names through ToString in GetColor, so renaming a member changes
''' which Draw_ setting is read.
''' </summary>
Public Enum ControlType
Button
Edit
Control
Workspace
Item
End Enum

''' <summary>
''' Like ControlType, these names form part of the settings name that GetColor reads.
''' </summary>
Public Enum ColorType
Background
Foreground
Foreground2
End Enum

''' <summary>
'''   Defines possible control states.
''' </summary>
''' <remarks>Flags</remarks>
<Flags>
Public Enum ControlState
''' <summary>
''' The base flags are single bits (Selected 1, MouseOver 2, MouseDown 4, Focus 8), and the named
''' values below are ORs of them; for example, SelectedFocusMouseOver = 1+2+8 = 11.
''' </summary>
Normal = 0
Selected = 1
MouseOver = 2
MouseDown = 4
Focus = 8
NormalFocus = Focus
SelectedFocus = Selected Or Focus
NormalMouseOver = MouseOver
NormalMouseDown = MouseDown
SelectedMouseOver = Selected Or MouseOver
SelectedMouseDown = Selected Or MouseDown
NormalFocusMouseOver = Normal Or MouseOver Or Focus
NormalFocusMouseDown = Normal Or MouseDown Or Focus
SelectedFocusMouseOver = Selected Or MouseOver Or Focus
SelectedFocusMouseDown = Selected Or MouseDown Or Focus
End Enum

#End Region

#Region " ColorShade "

''' <summary>
'''   Defines possible color shade.
''' </summary>
Public Enum ColorShade
''' <summary>
''' Medium applies no offset in GetColor and is used for the plain Back and Fore colors; Light and
''' Dark are the two gradient ends.
''' </summary>
Light
Medium
Dark
End Enum

#End Region

#End Region

#Region " Event Argument Classes "

Public Delegate Sub DefaultPaintEventHandler (sender As Object, e As DefaultPaintEventArgs)

''' <summary>
'''   Provides data for a the default paint event.
''' </summary>
Public Class DefaultPaintEventArgs
Inherits CancelEventArgs

''' <summary>
''' Cancel is passed to CancelEventArgs as the initial value. ContentRectangle starts as the given
''' rectangle, and handlers may replace it.
''' </summary>
Public Sub New (Graphics As Graphics, ContentRectangle As Rectangle, Cancel As Boolean)
  MyBase.New(Cancel)
  mGraphics = Graphics
  Me.ContentRectangle = ContentRectangle
End Sub

Private ReadOnly mGraphics As Graphics

''' <summary>
'''   Gets the GDI+ graphics instance.
''' </summary>
Public ReadOnly Property Graphics() As Graphics
  Get
    Return mGraphics
  End Get
End Property

''' <summary>
'''   Gets or sets a value indicating whether to draw the background.
''' </summary>
Public Property DrawBackground() As Boolean = True

''' <summary>
'''   Gets or sets a value indicating whether to draw the text.
''' </summary>
Public Property DrawText() As Boolean = True

''' <summary>
'''   Gets or sets a value indicating whether to draw the image.
''' </summary>
Public Property DrawImage() As Boolean = True

''' <summary>
'''   Gets or sets a value indicating how to draw the content.
''' </summary>
Public Property ContentDraw() As ContentDrawMode = ContentDrawMode.Standard

Public Property ContentRectangle() As Rectangle

Public Enum ContentDrawMode
  Standard
  ''' <summary>
  ''' Item mode paints an inset rectangle with the Item colors over the normal background.
  ''' </summary>
  Item
End Enum

End Class

#End Region

#Region " Members "

Private mInteractive As Boolean
Private mType As ControlType

''' <summary>
''' The combined state used for colors, changed only in SetState, which derives it from mSelected,
''' focus and mMouseState.
''' </summary>
Private mState As ControlState
Private mContentAlignment As ContentAlignment = ContentAlignment.MiddleCenter

Private mImage As Image
''' <summary>
''' A copy of mImage stretched to mImageScaleSize, and the copy OnPaint draws. mImageSize is Empty
''' whenever there is no scaled image, and OnPaint uses that to choose the text-only layout.
''' </summary>
Private mScaledImage As Image
Private mImageSize As Size = Size.Empty
Private mImageScaleSize As Size = New Size(24, 24)

Private ReadOnly mStringFormat As StringFormat

Private mUseCustomBackColor As Boolean = False
Private mUseCustomForeColor As Boolean = False
Private mSelected As Boolean = False
''' <summary>
''' Holds only the MouseOver and MouseDown bits. It is kept for non-interactive controls too, but
''' SetState ignores it for them.
''' </summary>
Private mMouseState As ControlState = ControlState.Normal

''' <summary>
''' Nesting depth of BeginUpdate calls; while it is above zero, Refresh defers and OnPaint skips
''' drawing.
''' </summary>
Private mUpdateCount As Integer = 0
Private mRefreshRequested As Boolean = False

Private ReadOnly mAccessKey As Keys = Keys.None

#End Region

#Region " Static Readonly "

''' <summary>
''' These are shared by all instances rather than created per control.
''' </summary>
Private Shared ReadOnly sSymbolFont As New Font("Marlett", 11)
Private Shared ReadOnly sSymbolButtonSize As New Size(19, 19)
Private Shared scColors As New Collection

#End Region

#Region " Properties: Style "

#Region " BackColor "

<Browsable(False)>
Public Overrides Property BackColor() As Color
Get
  ' Unless the custom color is enabled, the getter ignores the stored value and returns the
  ' settings Background color for the Normal state, Medium shade and enabled form. Setting
  ' BackColor alone therefore has no visible effect until UseCustomBackColor is True.
  If mUseCustomBackColor Then
    Return MyBase.BackColor
  Else
    Return GetColor(Me.Type, ColorType.Background, ControlState.Normal, ColorShade.Medium, True)
  End If
End Get
Set
  MyBase.BackColor = Value
  If mUseCustomBackColor Then
    Refresh()
  End If
End Set
End Property

<DefaultValue("False")>
Public Property UseCustomBackColor() As Boolean
Get
  Return mUseCustomBackColor
End Get
Set
  If Value <> mUseCustomBackColor Then
    mUseCustomBackColor = Value
    Refresh()
  End If
  Refresh()
End Set
End Property

#End Region

#Region " ForeColor "

<Browsable(False)>
Public Overrides Property ForeColor() As Color
Get
  ' As with BackColor, the stored value is returned only when UseCustomForeColor is True.
  If mUseCustomForeColor Then
    Return MyBase.ForeColor
  Else
    Return GetColor(Me.Type, ColorType.Foreground, ControlState.Normal, ColorShade.Medium, True)
  End If
End Get
Set
  MyBase.ForeColor = Value
  If mUseCustomForeColor Then
    Refresh()
  End If
End Set
End Property

<DefaultValue("False")>
Public Property UseCustomForeColor() As Boolean
Get
  Return mUseCustomForeColor
End Get
Set
  If Value <> mUseCustomForeColor Then
    mUseCustomForeColor = Value
    Refresh()
  End If
End Set
End Property

#End Region

#Region " ContentAlignment "

''' <summary>
'''   Gets or sets the content alignment.
''' </summary>
Public Property ContentAlignment() As ContentAlignment
Get
  Return mContentAlignment
End Get
Set(Value As ContentAlignment)
  If Value <> mContentAlignment Then
    mContentAlignment = Value
    Refresh()
  End If
End Set
End Property

#End Region

#Region " Image "

Public Property Image() As Image
Get
  Return mImage
End Get
Set
  mImage = Value
  SetImage()
End Set
End Property
Public Property ImageScaleSize() As Size
Get
  Return mImageScaleSize
End Get
Set
  If Value <> mImageScaleSize Then
    mImageScaleSize = Value
    SetImage()
  End If
End Set
End Property

Private Sub SetImage()
' With no image or an empty scale size, the image drops out of the layout. Otherwise the stretched
' copy is rebuilt whenever Image or ImageScaleSize is set.
If mImage Is Nothing Or mImageScaleSize = Size.Empty Then
  mImageSize = Size.Empty
  mScaledImage = Nothing
Else
  mImageSize = mImageScaleSize
  mScaledImage = ImageHelper.StretchImage(mImageScaleSize.Width, mImageScaleSize.Height, mImage)
End If

Refresh()
End Sub

#End Region

#Region " MinimumSize "

Public Shadows ReadOnly Property MinimumSize() As Size
Get
  ' Reading Handle creates the window handle if it does not exist yet. Without an image, a 50×13
  ' text gives (2·4+50+1, 2·2+13+1) = (59,18). With an image, the image width, InnerDistanceX and
  ' the text width are added, and the height is the image with margins or the text, whichever is
  ' taller.
  Dim g As Graphics = Graphics.FromHwnd(Handle)

  Dim textSize As SizeF = g.MeasureString(Text, Font)

  Dim s As Size

  If mImageSize = Size.Empty Then
    s = New Size(2*InnerMarginX + CInt(textSize.Width) + 1, 2*InnerMarginY + CInt(textSize.Height) + 1)
  Else
    s = New Size(2*InnerMarginX + mImageSize.Width + InnerDistanceX + CInt(textSize.Width) + 1,
                 2*InnerMarginY + mImageSize.Height)

    If textSize.Height > s.Height Then
      s.Height = CInt(textSize.Height) + 1
    End If
  End If

  g.Dispose()

  Return s
End Get
End Property

#End Region

#End Region

#Region " Properties: Interacting "

#Region " State "

#Region " Get "

Protected ReadOnly Property State() As ControlState
Get
  Return mState
End Get
End Property

Protected ReadOnly Property MouseState() As ControlState
Get
  Return mMouseState
End Get
End Property

#End Region

#Region " Set "

''' <summary>
''' Changing the type switches which settings colors are read, then repaints.
''' </summary>
Protected Property Type() As ControlType
Get
  Return mType
End Get
Set
  If Value <> mType Then
    mType = Value
    Refresh()
  End If
End Set
End Property

''' <summary>
''' Feeds the Selected flag through SetState, which also makes GetColor read the _Selected setting.
''' </summary>
Protected Property Selected() As Boolean
Get
  Return mSelected
End Get
Set
  If Value <> mSelected Then
    mSelected = Value
    SetState()
  End If
End Set
End Property

''' <summary>
''' Turning interactivity off removes the Selectable style, and SetState stops including the mouse
''' bits.
''' </summary>
Protected Property Interactive() As Boolean
Get
  Return mInteractive
End Get
Set
  If Value <> mInteractive Then
    mInteractive = Value
    SetControlStyle()
    SetState()
  End If
End Set
End Property

#End Region

#End Region

#Region " StringFormat "

Protected ReadOnly Property StringFormat() As StringFormat
Get
  Return mStringFormat
End Get
End Property

#End Region

#End Region

#Region " Methods: Drawing "

#Region " BeginUpdate "

''' <summary>
''' Each call must be paired with EndUpdate, or drawing stays suppressed.
''' </summary>
Public Sub BeginUpdate()
mUpdateCount += 1
End Sub

#End Region

#Region " EndUpdate "

Public Sub EndUpdate()
mUpdateCount -= 1
' The counter is clamped at zero so extra EndUpdate calls cannot leave it negative, and a deferred
' request triggers one Refresh.
If mUpdateCount <= 0 Then
  mUpdateCount = 0
  If mRefreshRequested Then
    mRefreshRequested = False
    Refresh()
  End If
End If
End Sub

#End Region

#Region " Refresh "

''' <summary>
'''   Overrides Control.Refresh()
'''   Used to prevent screen flickering
''' </summary>
Public Overloads Sub Refresh()
' Declared with Overloads and the same signature, so it hides Control.Refresh by signature; a call
' through a Control reference runs the base method and bypasses the deferral.
If mUpdateCount > 0 Then
  mRefreshRequested = True
Else
  MyBase.Refresh()
End If
End Sub

#End Region

#End Region

#Region " Methods: Internal "

''' <summary>
'''   Draws control background.
''' </summary>
Protected Friend Sub DrawBackground (args As DefaultPaintEventArgs)
If Not args.DrawBackground Then
  Return
End If

Dim brush As Brush = CreateBackgroundBrush(args.ContentRectangle)
' A Transparent BackColor skips the fill so the parent shows through, which the
' SupportsTransparentBackColor style allows.
If Not (BackColor = Color.Transparent) Then
  args.Graphics.FillRectangle(brush, args.ContentRectangle)
End If
brush.Dispose()

If args.ContentDraw = DefaultPaintEventArgs.ContentDrawMode.Item Then
  ' The Item rectangle is inset by OuterMarginX and OuterMarginY on every side and drawn with the
  ' Item colors in this control's state; a 100×24 area gives (3,3,94,18).
  Dim newRect As New Rectangle(OuterMarginX,
                               OuterMarginY,
                               args.ContentRectangle.Width - 2*OuterMarginX,
                               args.ContentRectangle.Height - 2*OuterMarginY)
  brush = CreateBrush(ControlType.Item,
                      ColorType.Background,
                      newRect,
                      Enabled,
                      State)
  args.Graphics.FillRectangle(brush, newRect)
  brush.Dispose()
End If
End Sub

#End Region

#Region " Methods: Private "

Private Sub SetState()
' The state is rebuilt from scratch each time so stale flags cannot remain, and mouse flags count
' only for interactive controls. Repainting only on a real change avoids repeated refreshes from
' repeated events.
Dim newState As ControlState = ControlState.Normal

If mSelected Then
  newState = newState Or ControlState.Selected
End If

If ContainsFocus Then
  newState = newState Or ControlState.Focus
End If

If mInteractive Then
  newState = newState Or mMouseState
End If

If newState <> mState Then
  mState = newState
  Refresh()
End If
End Sub

Private Sub SetControlStyle()
' UserPaint together with AllPaintingInWmPaint routes all drawing through OnPaint, and
' ResizeRedraw repaints on every resize so the gradients stretch to the new size.
SetStyle(ControlStyles.ResizeRedraw, True)
SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
SetStyle(ControlStyles.AllPaintingInWmPaint, True)
SetStyle(ControlStyles.UserPaint, True)
SetStyle(ControlStyles.SupportsTransparentBackColor, True)

' Selectable follows mInteractive, so a non-interactive control is not selectable.
SetStyle(ControlStyles.Selectable, mInteractive)
End Sub

#End Region

#Region " Methods: Protected "

#Region " Overrides "

#Region " OnKeyDown / OnKeyUp "

Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
If e.KeyCode = mAccessKey Then
  ' Pressing the access key gives the same pressed look as a left mouse press.
  mMouseState = mMouseState Or ControlState.MouseDown
  SetState()
End If
MyBase.OnKeyDown(e)
End Sub

Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
If e.KeyCode = mAccessKey Then
  mMouseState = mMouseState And Not ControlState.MouseDown
  SetState()
  ' Releasing the access key clears the pressed flag first, then raises Click through the base
  ' OnClick.
  MyBase.OnClick(EventArgs.Empty)
End If
MyBase.OnKeyUp(e)
End Sub

#End Region

#Region " Focus "

#Region " OnEnter "

Protected Overrides Sub OnEnter(e As EventArgs)
' The OnGotFocus override below only updates state and does not call the base, so the base
' GotFocus notification is raised here when focus enters the control.
SetState()
MyBase.OnEnter(e)
MyBase.OnGotFocus(e)
End Sub

#End Region

#Region " OnGotFocus "

Protected Overrides Sub OnGotFocus(e As EventArgs)
SetState()
End Sub

#End Region

#Region " OnLeave "

Protected Overrides Sub OnLeave(e As EventArgs)
SetState()
MyBase.OnLeave(e)
End Sub

#End Region

#Region " OnLostFocus "

Protected Overrides Sub OnLostFocus(e As EventArgs)
SetState()

' LostFocus is passed on only when neither this control nor any child still holds focus, so moving
' focus between children does not report a loss.
If Not ContainsFocus Then
  MyBase.OnLostFocus(e)
End If
End Sub

#End Region

#End Region

#Region " OnControlAdded "

Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
' Children forward focus and mouse events so hover and focus state cover the whole control,
' including its children; OnControlRemoved detaches the same handlers.
AddHandler e.Control.GotFocus, AddressOf Child_GotFocus
AddHandler e.Control.LostFocus, AddressOf Child_LostFocus
AddHandler e.Control.MouseEnter, AddressOf Child_MouseEnter
AddHandler e.Control.MouseLeave, AddressOf Child_MouseLeave

MyBase.OnControlAdded(e)
End Sub

#End Region

#Region " OnControlRemoved "

Protected Overrides Sub OnControlRemoved(e As ControlEventArgs)
RemoveHandler e.Control.GotFocus, AddressOf Child_GotFocus
RemoveHandler e.Control.LostFocus, AddressOf Child_LostFocus
RemoveHandler e.Control.MouseEnter, AddressOf Child_MouseEnter
RemoveHandler e.Control.MouseLeave, AddressOf Child_MouseLeave

MyBase.OnControlRemoved(e)
End Sub

#End Region

#Region " OnMouseEnter / OnMouseLeave "

Protected Overrides Sub OnMouseEnter(e As EventArgs)
' The guard prevents MouseEnter from being raised again when MouseOver is already set, for example
' after a child reported the enter.
If (mMouseState And ControlState.MouseOver) <> ControlState.MouseOver Then
  mMouseState = mMouseState Or ControlState.MouseOver
  SetState()
  MyBase.OnMouseEnter(e)
End If
End Sub

Protected Overrides Sub OnMouseLeave(e As EventArgs)
' Leaving onto a child keeps MouseOver because the pointer is still inside the client area, so
' MouseLeave is raised only when the pointer is outside.
If Not ClientRectangle.Contains(PointToClient(MousePosition)) Then
  mMouseState = mMouseState And Not ControlState.MouseOver
  SetState()
  MyBase.OnMouseLeave(e)
End If
End Sub

#End Region

#Region " OnMouseDown / OnMouseUp "

Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
' Batching the focus change with the MouseDown change yields at most one repaint for both.
BeginUpdate()
If e.Button = Windows.Forms.MouseButtons.Left Then
  ' Only the left button sets the pressed state, and a non-interactive control does not take focus
  ' on click.
  If Not ContainsFocus And mInteractive Then
    Focus()
  End If

  mMouseState = mMouseState Or ControlState.MouseDown
  SetState()
End If
EndUpdate()
MyBase.OnMouseDown(e)
End Sub

Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
' A release of any button clears MouseDown.
mMouseState = mMouseState And Not ControlState.MouseDown
SetState()
MyBase.OnMouseUp(e)
End Sub

#End Region

#Region " OnPaint "

''' <summary>
'''   OnPaint Event.
''' </summary>
''' <param name = "e">The <see cref="PaintEventArgs"/></param>
Protected Overrides Sub OnPaint (e As PaintEventArgs)
' While updates are batched nothing is drawn, and the base OnPaint, which raises Paint, is skipped
' as well.
If mUpdateCount > 0 Then
  Return
End If

' contentRect is read after DefaultPaint so that a ContentRectangle replaced by a handler is used
' for layout.
Dim args As New DefaultPaintEventArgs(e.Graphics, ClientRectangle, False)

RaiseEvent DefaultPaint(Me, args)
If args.Cancel Then
  Return
End If

Dim contentRect As Rectangle = args.ContentRectangle

DrawBackground(args)

If args.DrawText Or args.DrawImage Then
  Dim Brush As Brush = CreateForegroundBrush(contentRect)

  If mImageSize = Size.Empty Then
    If args.DrawText Then
      ' Text-only layout measures the text within contentRect, then aligns the measured block by
      ' ContentAlignment.
      Dim finalRect As Rectangle = NiceControl.AlignContent(e.Graphics.MeasureString(Text,
                                                                                     Font,
                                                                                     contentRect.Size,
                                                                                     mStringFormat),
                                                            contentRect,
                                                            ContentAlignment)
      e.Graphics.DrawString(Text, Font, Brush, finalRect, mStringFormat)
    End If
  Else
    ' The text is measured in the width left after the image and 4 more pixels.
    Dim textSize As New Size(contentRect.Width - mImageScaleSize.Width - 4, contentRect.Height)

    Dim stringSize As SizeF = e.Graphics.MeasureString(Text, Font, textSize, mStringFormat)

    ' The image and text form one block: the widths add, plus the InnerDistanceX gap when there is
    ' text, and the height is the taller of the two. An image of 24×24 with text of 50×13 gives
    ' 76×24.
    Dim complexSize As New SizeF(mImageSize.Width + stringSize.Width, mImageSize.Height)

    If stringSize.Width > 0 Then complexSize.Width += InnerDistanceX

    If stringSize.Height > complexSize.Height Then complexSize.Height = stringSize.Height

    ' The block is aligned as one unit, and the image is drawn at its top-left corner.
    Dim newRect As Rectangle = AlignContent(complexSize, contentRect, ContentAlignment)

    If args.DrawImage Then
      If Enabled Then
        e.Graphics.DrawImage(mScaledImage, newRect.X, newRect.Y)
      Else
        ' A disabled control draws a grayed version of the scaled image.
        ControlPaint.DrawImageDisabled(e.Graphics, mScaledImage, newRect.X, newRect.Y, Color.Transparent)
      End If
    End If

    If args.DrawText Then
      Dim finalRect As Rectangle = AlignContent(stringSize, newRect, ContentAlignment.MiddleRight)
      e.Graphics.DrawString(Text, Font, Brush, finalRect, mStringFormat)
    End If

  End If

  Brush.Dispose()
End If
' The base OnPaint raises Paint after the default drawing, so Paint handlers draw on top of it.
MyBase.OnPaint(e)
End Sub

#End Region

#Region " OnTextChanged "

Protected Overrides Sub OnTextChanged(e As EventArgs)
' Text affects both measurement and layout, so the control repaints; the repaint is deferred while
' batching.
Refresh()
MyBase.OnTextChanged(e)
End Sub

#End Region

#Region " OnEnabledChanged "

Protected Overrides Sub OnEnabledChanged(e As EventArgs)
' Enabled changes both colors and image rendering, so the control repaints; the repaint is
' deferred while batching.
Refresh()
MyBase.OnEnabledChanged(e)
End Sub

#End Region

#End Region

#End Region

#Region " Colors "

''' <summary>
'''   Creates the background brush for this control.
''' </summary>
''' <returns></returns>
Protected Function CreateBackgroundBrush (rect As Rectangle) As Brush
' A custom color becomes a ±25 gradient around it; otherwise the colors come from settings for
' this type and the current state.
If UseCustomBackColor Then
  Return CreateBrush(BackColor, rect)
Else
  Return CreateBrush(Me.Type, ColorType.Background, rect, Enabled, State)
End If
End Function

''' <summary>
'''   Creates the foreground brush for this control.
''' </summary>
''' <returns></returns>
Protected Function CreateForegroundBrush (rect As Rectangle) As Brush
If UseCustomForeColor Then
  Return CreateBrush(ForeColor, rect)
Else
  Return CreateBrush(Me.Type, ColorType.Foreground, rect, Enabled, State)
End If
End Function

#End Region

#Region " Child controls "

Private Sub Child_GotFocus (sender As Object, e As EventArgs)
SetState()
End Sub

Private Sub Child_LostFocus (sender As Object, e As EventArgs)
SetState()

' As in OnLostFocus, the loss is reported only when focus has left both this control and all of
' its children.
If Not ContainsFocus Then
  MyBase.OnLostFocus(e)
End If
End Sub

Private Sub Child_MouseEnter (sender As Object, e As EventArgs)
If (mMouseState And ControlState.MouseOver) <> ControlState.MouseOver Then
  mMouseState = mMouseState Or ControlState.MouseOver
  SetState()
  MyBase.OnMouseEnter(e)
End If
End Sub

Private Sub Child_MouseLeave (sender As Object, e As EventArgs)
' When the pointer leaves a child but stays inside this control, MouseOver is set again instead of
' cleared, so the hover look remains.
If ClientRectangle.Contains(PointToClient(MousePosition)) Then
  mMouseState = mMouseState Or ControlState.MouseOver
  SetState()
Else
  mMouseState = mMouseState And Not ControlState.MouseOver
  SetState()
  MyBase.OnMouseLeave(e)
End If
End Sub

#End Region

#Region " Symbol Font and Buttons "

Public Shared ReadOnly Property SymbolFont() As Font
Get
  Return sSymbolFont
End Get
End Property

Public Shared ReadOnly Property SymbolButtonSize() As Size
Get
  Return sSymbolButtonSize
End Get
End Property

#End Region

#Region " Margins / Distance "

''' <summary>
''' The gap between the content edge and the inset rectangle in Item mode.
''' </summary>
Public Shared ReadOnly Property OuterMarginX() As Integer
Get
  Return 3
End Get
End Property

Public Shared ReadOnly Property OuterMarginY() As Integer
Get
  Return 3
End Get
End Property

''' <summary>
''' The padding that AlignContent keeps for Near and Far content; MinimumSize counts it on both
''' sides.
''' </summary>
Public Shared ReadOnly Property InnerMarginX() As Integer
Get
  Return 4
End Get
End Property

Public Shared ReadOnly Property InnerMarginY() As Integer
Get
  Return 2
End Get
End Property

''' <summary>
''' The gap between the image and the text, both in OnPaint and in MinimumSize.
''' </summary>
Public Shared ReadOnly Property InnerDistanceX() As Integer
Get
  Return 2
End Get
End Property

#End Region

End Class
