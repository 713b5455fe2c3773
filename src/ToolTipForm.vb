''' <summary>
''' Extends the Form such that all tooltips are set automatically and 
''' all controls are given an empty tooltip 
''' </summary>
Partial Public Class ToolTipForm
    Inherits Form


    ''' <summary>
    ''' Marks a control whose tooltip key starts at the control itself rather than at the form.
    ''' </summary>
    Public Interface IGlobalToolTipControl
    End Interface

    Public ReadOnly Property ToolTip As ToolTip
        Get
            Return mToolTip
        End Get
    End Property

    Private ReadOnly mToolTip As New ToolTip

    ''' <summary>
    ''' Sets the tooltips of the added control and all of its children.
    ''' </summary>
    ''' <param name="e">The added control</param>
    Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
        ' Top-level controls start with an empty fallback, so a control without a resource entry
        ' gets an empty tooltip unless its parent has one.
        SetToolTip(e.Control, "")

        MyBase.OnControlAdded(e)
    End Sub

    ''' <summary>
    ''' Sets the tooltip for c then calls this recursively for every child of c.
    ''' </summary>
    ''' <param name="c">The control to set the tooltip for</param>
    ''' <param name="ParentToolTip">The tooltip used if no resource is defined</param>
    Private Sub SetToolTip(c As Control, ParentToolTip As String)

        ' A control named txtName inside WaveNameEdit on frmWaveEdit gets the key
        ' "ToolTip_frmWaveEdit_WaveNameEdit_txtName".
        Dim key As String = getKey(c, "ToolTip")

        Dim sToolTip As String = My.Resources.ResourceManager.GetString(key)

        If sToolTip Is Nothing Then
            'if no tooltip exists use that of the parent (if there)
            sToolTip = ParentToolTip
        End If

        ToolTip.SetToolTip(c, sToolTip)

        'then recursively set the tooltip for all child controls
        For Each ctl As Control In c.Controls
            SetToolTip(ctl, sToolTip)
        Next

    End Sub

    Private Function getKey(c As Control, type As String) As String
        ' An IGlobalToolTipControl starts its own key, so it finds the same resource wherever it
        ' is placed.
        If c.Parent Is Nothing Or TypeOf c Is IGlobalToolTipControl Then
            getKey = type & "_" & getKeyPart(c)
        Else
            Return getKey(c.Parent, type) & "_" & getKeyPart(c)
        End If

    End Function

    Private Function getKeyPart(c As Control) As String
        ' Unnamed controls use their type name, so unnamed siblings of one type share a key.
        If c.Name = "" Then
            Return c.GetType.Name
        Else
            Return c.Name
        End If
    End Function

    Private Sub ToolTipForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
