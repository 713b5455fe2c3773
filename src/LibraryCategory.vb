''' <summary>
''' Holds a named group of waves whose name can't be changed, tagged with a content type and an
''' icon. Removing a wave also deletes its XML file from Library.WaveFormPath.
''' </summary>
Public Class LibraryCategory
    Inherits CollectionWave

#Region "Fields"
    Private ReadOnly moIcon As Icon

    Private _ContentType As Type
#End Region

#Region "Constructors"
    Public Sub New(Name As String, ContentType As Type, Icon As Icon)
        MyBase.New(Name)
        moIcon = Icon
        _ContentType = ContentType
    End Sub
#End Region

#Region "Properties"
    Public Overrides ReadOnly Property CanSetName As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property ContentType As Type
        Get
            Return _ContentType
        End Get
    End Property
#End Region

    Public Overloads Sub Remove(Item As WaveAbstract)
        If Contains(Item) Then
            ' The file is deleted before the in-memory removal, so if the delete throws, the wave
            ' stays in the category.
            System.IO.File.Delete(Library.WaveFormPath & Item.GUID.ToString & ".xml")
            MyBase.Remove(Item)
        End If
    End Sub

    Public Function GetIcon(Width As Integer, Height As Integer, ForeColor As Color) As Bitmap
        Return ImageHelper.StretchImage(Width, Height, moIcon)
    End Function
End Class
