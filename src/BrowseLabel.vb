''' <summary>
''' A single-line control shows a folder path or free text, with a "…" button held against its right
''' edge. In folder mode the button opens one shared FolderBrowserDialog, seeded from this control's
''' settings and current text. An OK result goes through SelectedFolder, which adds a trailing
''' separator and raises SelectedFolderChanged only when the text really changes. In text mode the
''' Text setter takes values and the button raises BrowseButtonClick instead. Paint and resize
''' handlers keep the button full height at the right edge and narrow the text area so the
''' ellipsis-trimmed path never draws beneath it.
''' </summary>
Public Class BrowseLabel
    Inherits JALVANO.NiceControl

#Region " Declarations "

    ''' <summary>
    ''' One dialog is shared by every instance and is created on first use; each click re-seeds all
    ''' three of its settings, so values from another instance do not carry over.
    ''' </summary>
    Private Shared mFolderBrowser As FolderBrowserDialog
    Private Shared ReadOnly Property FolderBrowser() As FolderBrowserDialog
        Get
            If mFolderBrowser Is Nothing Then mFolderBrowser = New FolderBrowserDialog
            Return mFolderBrowser
        End Get
    End Property

    Public Event SelectedFolderChanged(ByVal sender As Object, ByVal e As EventArgs)

    Public Event BrowseButtonClick(ByVal sender As Object, ByVal e As EventArgs)

    Private WithEvents mbtnBrowse As NiceButton

#End Region

    Public Sub New()
        MyBase.New(NiceControl.ControlType.Control, True)

        ' Long paths are shortened in the middle, keeping the drive and final folder visible.
        Me.StringFormat.Trimming = StringTrimming.EllipsisPath

        ' This runs before IsFolderBrowser is set to True, so the Text setter still accepts the
        ' value.
        Me.Text = ""
        Me.Description = "Select Folder"
        Me.ShowNewFolderButton = True
        Me.IsFolderBrowser = True
        Me.ContentAlignment = ContentAlignment.MiddleLeft

        Me.mbtnBrowse = New NiceButton
        With Me.mbtnBrowse
            .Top = 0
            .Height = Me.ClientRectangle.Height
            .Text = "…"
            ' The button's width comes from its minimum size, here and again on each paint.
            .Width = .MinimumSize.Width
        End With
        Me.Controls.Add(Me.mbtnBrowse)
    End Sub

#Region " Properties "

    ''' <summary>
    ''' Always reports None and ignores assignments.
    ''' </summary>
    Public Property BorderStyle() As BorderStyle
        Get
            Return System.Windows.Forms.BorderStyle.None
        End Get
        Set(ByVal value As BorderStyle)
        End Set
    End Property

    Public Overloads Property SelectedFolder() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            ' A path that does not exist, or any call in text mode, is dropped with no event.
            If System.IO.Directory.Exists(Value) And Me.IsFolderBrowser Then
                ' The trailing separator is added before comparing, so "C:\Music" and "C:\Music\"
                ' count as the same folder and raise the event once.
                If Not Value.EndsWith(IO.Path.DirectorySeparatorChar) Then Value &= IO.Path.DirectorySeparatorChar
                If Value <> MyBase.Text Then
                    MyBase.Text = Value
                    RaiseEvent SelectedFolderChanged(Me, EventArgs.Empty)
                End If
            End If
        End Set
    End Property

    Public Property Description() As String

    Public Property ShowNewFolderButton() As Boolean

    Public Property IsFolderBrowser() As Boolean

    ''' <summary>
    ''' In folder mode assignments are ignored, so the text changes only through SelectedFolder; in
    ''' text mode a real change raises the same SelectedFolderChanged event.
    ''' </summary>
    Public Overloads Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            If Not Me.IsFolderBrowser Then
                If Value <> MyBase.Text Then
                    MyBase.Text = Value
                    RaiseEvent SelectedFolderChanged(Me, EventArgs.Empty)
                End If
            End If
        End Set
    End Property

#End Region

#Region " Events "

    Private Sub mbtnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mbtnBrowse.Click
        If Me.IsFolderBrowser Then
            With FolderBrowser
                .Description = Me.Description
                .SelectedPath = MyBase.Text
                .ShowNewFolderButton = Me.ShowNewFolderButton
                ' Assigning through SelectedFolder applies the trailing separator and raises the
                ' change event. Cancel leaves the text unchanged.
                If .ShowDialog(Me) = DialogResult.OK Then Me.SelectedFolder = .SelectedPath
            End With
        Else
            ' In text mode, handlers of this event do the browsing themselves.
            RaiseEvent BrowseButtonClick(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Example: client width 200 and a button minimum width of 20 give button Left 180; with a
    ''' content left of 3, the text rectangle narrows to width 177 and ends where the button starts.
    ''' </summary>
    Private Sub BrowseLabel_DefaultPaint(ByVal sender As Object, ByVal e As DefaultPaintEventArgs) Handles Me.DefaultPaint
        Me.mbtnBrowse.Width = Me.mbtnBrowse.MinimumSize.Width
        Me.mbtnBrowse.Left = Me.ClientRectangle.Width - Me.mbtnBrowse.Width
        Dim TextRect As Rectangle = e.ContentRectangle
        TextRect.Width = Me.mbtnBrowse.Left - TextRect.Left
        e.ContentRectangle = TextRect
    End Sub

    ''' <summary>
    ''' Keeps the button full height and flush right after each resize, and makes it visible.
    ''' </summary>
    Protected Overrides Sub OnClientSizeChanged(ByVal e As System.EventArgs)
        Me.mbtnBrowse.Height = Me.ClientRectangle.Height
        Me.mbtnBrowse.Top = 0
        Me.mbtnBrowse.Left = Me.ClientRectangle.Width - Me.mbtnBrowse.Width
        Me.mbtnBrowse.Visible = True

        MyBase.OnClientSizeChanged(e)
    End Sub

#End Region

End Class
