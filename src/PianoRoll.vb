' Draws a scrollable row of 128 piano keys, one per note number 0 to 127, and turns mouse clicks
' on them into KeyDown and KeyUp events for a single pressed key that can be held down. Each
' nested Key works out its name, octave, colour and slot from its note number once.
' CalculateKeyRects then sizes every key from the control's height, and the paint, hit-test and
' scroll code all read those stored rectangles. The keys live in a one-based Collection, so the
' key for note n is fetched at index n + 1, and a pressed-key value of &HFF means no key is down.
Option Explicit On
Option Infer Off

Public Class PianoRoll

    Public Event KeyDown(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Event KeyUp(ByVal sender As System.Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Hold keeps a right-clicked key down after the mouse button is released. Turning it off while
    ''' a key is down releases that key, repaints it and raises KeyUp. Assigning the value it
    ''' already has does nothing.
    ''' </summary>
    Public Property Hold() As Boolean
        Get
            Hold = mbHold
        End Get
        Set(ByVal Value As Boolean)
            If (Value <> mbHold) Then
                mbHold = Value
                If (Not mbHold) And (mbPressedKey <> &HFF) Then
                    picKeys.Invalidate(CType(mcolKeys(mbPressedKey + 1), Key).DisplayRectangle)
                    mbPressedKey = &HFF
                    RaiseEvent KeyUp(Me, System.EventArgs.Empty)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting an octave highlights its keys and scrolls so they are centred. Octaves run 0 to 10,
    ''' so any other value highlights nothing and leaves the scroll position alone.
    ''' </summary>
    Public Property SuggestedOctave() As Integer
        Get
            SuggestedOctave = miSuggestedOctave
        End Get
        Set(ByVal Value As Integer)
            miSuggestedOctave = Value
            ScrollToOctave(miSuggestedOctave)
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing when no key is down; otherwise the collection item at note number + 1,
    ''' because the Collection is one-based.
    ''' </summary>
    Public ReadOnly Property PressedKey() As Key
        Get
            If mbPressedKey = &HFF Then
                PressedKey = Nothing
            Else
                PressedKey = mcolKeys(mbPressedKey + 1)
            End If
        End Get
    End Property

    Private miPressedWhiteKey As Integer
    Private miPressedBlackKey As Integer

    Private mcolKeys As Collection
    Private msfStringFormat As Drawing.StringFormat
    Private mbHold As Boolean

    ''' <summary>
    ''' No key has octave -1, so nothing is highlighted until an octave is set.
    ''' </summary>
    Private miSuggestedOctave As Integer = -1

    ''' <summary>
    ''' &amp;HFF marks "no key pressed"; note numbers only reach 127, so it never matches a real
    ''' key.
    ''' </summary>
    Private mbPressedKey As Byte = &HFF

    ''' <summary>
    ''' A left click releases any held key before pressing a new one; a right click presses and
    ''' holds.
    ''' </summary>
    Private Sub picKeys_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picKeys.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Or e.Button = Windows.Forms.MouseButtons.Right Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Me.Hold = False
            End If
            ' Captured after the Hold change above, so a key already released by a left click
            ' reads as &HFF here and is not repainted a second time.
            Dim PreviousKey As Integer = mbPressedKey
            ' Keys are tested in note order. A black key overlaps the right part of the white key
            ' just below it, and that white key comes first in the loop. So when a white key is
            ' hit, the next note is checked too and wins if it also contains the point. Note 127
            ' has no next key, hence the bound check.
            For Each kKey As Key In mcolKeys
                If kKey.DisplayRectangle.Contains(e.Location) Then
                    If Not kKey.IsBlack And kKey.NoteNumber < mcolKeys.Count - 1 Then
                        ' Index NoteNumber + 2 is the next note in the one-based Collection. With
                        ' 20 px white keys, C# covers x 13 to 25, so a click at x 15 first hits C
                        ' and is then given to C#.
                        Dim kNextKey As Key = mcolKeys(kKey.NoteNumber + 2)
                        If kNextKey.DisplayRectangle.Contains(e.Location) Then
                            mbPressedKey = kNextKey.NoteNumber
                            picKeys.Invalidate(kNextKey.DisplayRectangle)
                        Else
                            mbPressedKey = kKey.NoteNumber
                            picKeys.Invalidate(kKey.DisplayRectangle)
                        End If
                    Else
                        mbPressedKey = kKey.NoteNumber
                        picKeys.Invalidate(kKey.DisplayRectangle)
                    End If
                    Exit For
                End If
            Next
            ' If the click misses every key, mbPressedKey keeps its earlier value.
            If mbPressedKey <> &HFF Then
                If e.Button = Windows.Forms.MouseButtons.Right Then
                    Me.Hold = True
                End If
                RaiseEvent KeyDown(Me, System.EventArgs.Empty)
                ' The key that was down before this click (held by an earlier right click) is
                ' repainted so it no longer shows as pressed. No KeyUp is raised for it.
                If PreviousKey <> &HFF Then
                    picKeys.Invalidate(CType(mcolKeys(PreviousKey + 1), Key).DisplayRectangle)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ends a left-click press. A held key stays down until Hold is cleared or a left click
    ''' arrives.
    ''' </summary>
    Private Sub picKeys_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picKeys.MouseUp
        If (mbPressedKey <> &HFF) And (Not mbHold) Then
            Dim kKey As Key = mcolKeys(mbPressedKey + 1)
            mbPressedKey = &HFF
            picKeys.Invalidate(kKey.DisplayRectangle)
            RaiseEvent KeyUp(Me, System.EventArgs.Empty)
        End If
    End Sub

    Private Sub CalculateKeyRects()
        ' The Resize handler can call this before the constructor has built the collection, so
        ' nothing is laid out until it exists.
        If mcolKeys IsNot Nothing Then
            picKeys.Top = 0
            picKeys.Height = Me.ClientRectangle.Height - HScrollBar.Height
            ' A white key's slot is a fifth of the key area's height. Keys are drawn one pixel
            ' narrower and shorter so the outline fits. Black keys are two thirds of a white key
            ' in each dimension and are shifted right by two thirds of a slot. At height 100 this
            ' gives 20 px slots, 19×99 white keys, 12×66 black keys and an offset of 13.
            Dim iWhiteKeyWidth As Integer = picKeys.ClientRectangle.Height \ 5
            Dim iWhiteKeyDrawWidth As Integer = iWhiteKeyWidth - 1
            Dim iWhiteKeyDrawHeight As Integer = picKeys.ClientRectangle.Height - 1
            Dim iBlackKeyDrawWidth As Integer = (iWhiteKeyDrawWidth * 2) \ 3
            Dim iBlackKeyDrawHeight As Integer = (iWhiteKeyDrawHeight * 2) \ 3
            Dim iOffset As Integer = (iWhiteKeyWidth * 2) \ 3
            Dim iWidth As Integer = 0
            For Each kKey As Key In mcolKeys
                Dim rctDisp As Rectangle
                If kKey.IsBlack Then
                    ' The slot is KeyIndex plus 7 per octave. Black indices skip one slot between
                    ' E and F, so each black key straddles the boundary between two white keys.
                    ' For example, F#4 has KeyIndex 3 and slot 31, so x = 13 + 620 = 633.
                    rctDisp = New Rectangle(iOffset + (kKey.KeyIndex + (kKey.Octave * 7)) * iWhiteKeyWidth, 0, iBlackKeyDrawWidth, iBlackKeyDrawHeight)
                Else
                    rctDisp = New Rectangle((kKey.KeyIndex + (kKey.Octave * 7)) * iWhiteKeyWidth, 0, iWhiteKeyDrawWidth, iWhiteKeyDrawHeight)
                    ' Only white keys set the total width, since the highest note, 127, is a white
                    ' key.
                    If rctDisp.Right > iWidth Then iWidth = rctDisp.Right
                End If
                kKey.DisplayRectangle = rctDisp
            Next

            HScrollBar.Minimum = 0
            ' At height 100 the last white key, G10 in slot 74, ends at 1499. The picture is then
            ' 1500 wide, and the maximum is 1499 minus the client width plus 1.
            HScrollBar.Maximum = iWidth - Me.ClientRectangle.Width + 1
            HScrollBar.SmallChange = iWhiteKeyWidth
            HScrollBar.LargeChange = iWhiteKeyWidth * 5

            picKeys.Width = iWidth + 1
            ' A keyboard narrower than the control is centred with scrolling off; otherwise it is
            ' placed from the current scroll value.
            If picKeys.Width < Me.ClientRectangle.Width Then
                HScrollBar.Enabled = False
                picKeys.Left = (Me.ClientRectangle.Width - picKeys.Width) \ 2
            Else
                HScrollBar.Enabled = True
                picKeys.Left = -HScrollBar.Value
            End If
            picKeys.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Repaints so the keys switch between the normal brushes and the disabled-state brushes.
    ''' </summary>
    Private Sub PianoRoll_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The scroll bar spans the bottom edge, and the key area above it is laid out again to fit.
    ''' </summary>
    Private Sub PianoRoll_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        HScrollBar.Left = 0
        HScrollBar.Width = Me.ClientRectangle.Width
        HScrollBar.Top = Me.ClientRectangle.Height - HScrollBar.Height
        CalculateKeyRects()
    End Sub

    Public Sub New()
        miBlackKeys = New Integer() {1, 2, 4, 5, 6}

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Generate all keys on our collection
        mcolKeys = New Collection
        ' The Byte counter runs from 0 through 127, adding 128 keys in note order. Key n therefore
        ' lands at one-based index n + 1, which every lookup relies on.
        Dim bCurr As Byte = 0
        Do
            mcolKeys.Add(New Key(bCurr))
            bCurr += 1
        Loop While (bCurr <= 127)

        'Calculate key screen positions
        CalculateKeyRects()
    End Sub

    Private miBlackKeys() As Integer

    ''' <summary>
    ''' White keys are painted before black ones so the overlapping black keys end up on top. Only
    ''' keys crossing the clip rectangle are drawn.
    ''' </summary>
    Private Sub picKeys_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picKeys.Paint
        Dim bBlack As Brush = Brushes.Black
        Dim bWhite As Brush = Brushes.White
        If (Not Me.Enabled) Then
            bBlack = SystemBrushes.ControlDarkDark
            bWhite = SystemBrushes.Control
        End If

        ' Built once and reused; it centres each label horizontally at the bottom of its key.
        If msfStringFormat Is Nothing Then
            msfStringFormat = New Drawing.StringFormat
            msfStringFormat.Alignment = Drawing.StringAlignment.Center
            msfStringFormat.LineAlignment = Drawing.StringAlignment.Far
        End If

        For Each kKey As Key In mcolKeys
            If Not kKey.IsBlack And kKey.DisplayRectangle.IntersectsWith(e.ClipRectangle) Then
                If kKey.NoteNumber = mbPressedKey Then
                    e.Graphics.FillRectangle(Brushes.LightGray, kKey.DisplayRectangle)
                ElseIf kKey.Octave = miSuggestedOctave Then
                    e.Graphics.FillRectangle(Brushes.LightBlue, kKey.DisplayRectangle)
                Else
                    e.Graphics.FillRectangle(bWhite, kKey.DisplayRectangle)
                End If
                e.Graphics.DrawRectangle(Pens.Black, kKey.DisplayRectangle)
                ' The label is the name plus the octave, so note 60 shows "C5".
                e.Graphics.DrawString(kKey.NoteName & kKey.Octave, Me.Font, SystemBrushes.ControlText, kKey.DisplayRectangle, msfStringFormat)
            End If
        Next
        For Each Key As Key In mcolKeys
            If Key.IsBlack And Key.DisplayRectangle.IntersectsWith(e.ClipRectangle) Then
                Dim rctPressed As Rectangle = New Rectangle(Key.DisplayRectangle.Location, Key.DisplayRectangle.Size)
                ' The fill is inset 2 pixels on each side so the button frame stays visible around
                ' it.
                rctPressed.Inflate(-2, -2)
                If Key.NoteNumber = mbPressedKey Then
                    Windows.Forms.ButtonRenderer.DrawButton(e.Graphics, Key.DisplayRectangle, Windows.Forms.VisualStyles.PushButtonState.Pressed)
                    e.Graphics.FillRectangle(Brushes.DarkGray, rctPressed)
                ElseIf Key.Octave = miSuggestedOctave Then
                    Windows.Forms.ButtonRenderer.DrawButton(e.Graphics, Key.DisplayRectangle, Windows.Forms.VisualStyles.PushButtonState.Default)
                    e.Graphics.FillRectangle(Brushes.DarkBlue, rctPressed)
                Else
                    Windows.Forms.ButtonRenderer.DrawButton(e.Graphics, Key.DisplayRectangle, Windows.Forms.VisualStyles.PushButtonState.Pressed)
                    e.Graphics.FillRectangle(bBlack, rctPressed)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Finds the horizontal span covered by the octave's keys and centres it in the control,
    ''' clamped to the scroll range. Nothing moves when scrolling is disabled or no key has that
    ''' octave.
    ''' </summary>
    Private Sub ScrollToOctave(ByVal Octave As Integer)
        Dim iLeft As Integer = picKeys.ClientRectangle.Width
        Dim iRight As Integer = 0
        Dim bFound As Boolean = False
        For Each kKey As Key In mcolKeys
            If kKey.Octave = Octave Then
                bFound = True
                If kKey.DisplayRectangle.Left < iLeft Then
                    iLeft = kKey.DisplayRectangle.Left
                End If
                If kKey.DisplayRectangle.Right > iRight Then
                    iRight = kKey.DisplayRectangle.Right
                End If
            End If
        Next
        If bFound And HScrollBar.Enabled Then
            ' At height 100, octave 4 spans 560 to 699. In a 400-wide control, 560 - (400 - 139) \
            ' 2 = 430.
            Dim iValue As Integer = iLeft - (Me.ClientRectangle.Width - (iRight - iLeft)) \ 2
            If iValue < 0 Then
                HScrollBar.Value = 0
            ElseIf iValue > HScrollBar.Maximum Then
                HScrollBar.Value = HScrollBar.Maximum
            Else
                HScrollBar.Value = iValue
            End If
            ' Called directly because assigning an unchanged Value raises no ValueChanged, which
            ' would leave picKeys where it was.
            HScrollBar_ValueChanged(HScrollBar, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Scrolling slides the key picture left by the scroll value, so value 0 shows the lowest
    ''' notes.
    ''' </summary>
    Private Sub HScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBar.ValueChanged
        picKeys.Left = -HScrollBar.Value
    End Sub

    Public Class Key

        Private Shared ssNoteNames() As String = {"C", "C#", "D", "D#", "E", "F", "F#", "G", "G#", "A", "A#", "B"}
        ''' <summary>
        ''' Indexed by black-key slot. The 255 at slot 2 equals no remainder from 0 to 11, so it
        ''' only pushes F#, G# and A# to slots 3 to 5, where they line up with F, G and A in the
        ''' white table.
        ''' </summary>
        Private Shared ssBlackKeys() As Integer = {1, 3, 255, 6, 8, 10}
        Private Shared ssWhiteKeys() As Integer = {0, 2, 4, 5, 7, 9, 11}

        ''' <summary>
        ''' Everything derives from the note number. Note 61 has remainder 1, so it becomes "C#":
        ''' black, octave 5 (61 \ 12), KeyIndex 0.
        ''' </summary>
        Public Sub New(ByVal NoteNumber As Byte)
            Me._NoteNumber = NoteNumber
            Me._NoteName = ssNoteNames(Me.NoteNumber Mod 12)
            Me._IsBlack = ssBlackKeys.Contains(Me.NoteNumber Mod 12)
            Me._Octave = Me.NoteNumber \ 12
            If IsBlack Then
                Me._KeyIndex = Array.IndexOf(ssBlackKeys, Me.NoteNumber Mod 12)
            Else
                Me._KeyIndex = Array.IndexOf(ssWhiteKeys, Me.NoteNumber Mod 12)
            End If
        End Sub

        Private _NoteNumber As Byte

        Public ReadOnly Property NoteNumber() As Byte
            Get
                NoteNumber = _NoteNumber
            End Get
        End Property

        Private _NoteName As String

        Public ReadOnly Property NoteName() As String
            Get
                NoteName = _NoteName
            End Get
        End Property

        Private _IsBlack As Boolean

        Public ReadOnly Property IsBlack() As Boolean
            Get
                IsBlack = _IsBlack
            End Get
        End Property

        Private _Octave As Integer

        Public ReadOnly Property Octave() As Integer
            Get
                Octave = _Octave
            End Get
        End Property

        Private _KeyIndex As Integer

        Protected Friend ReadOnly Property KeyIndex() As Integer
            Get
                Return _KeyIndex
            End Get
        End Property

        Private _DisplayRectangle As Rectangle

        ''' <summary>
        ''' Set only by CalculateKeyRects; hit tests and painting read it as stored.
        ''' </summary>
        Protected Friend Property DisplayRectangle() As Rectangle
            Get
                Return _DisplayRectangle
            End Get
            Set(ByVal value As Rectangle)
                _DisplayRectangle = value
            End Set
        End Property

    End Class

End Class
