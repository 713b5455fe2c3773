''' <summary>
''' Loads ROM definitions from XML files into a VB Collection keyed by each ROM's GUID string, and
''' presents them as one group with a fixed name. Add and Remove keep that key unique, attach or
''' detach the group's listener on the ROM, and raise GroupItemsChanged; Remove also deletes the
''' ROM's file. A ROM's own ItemChanged is relayed as a GroupItemsChanged of kind ItemChanged.
''' Loading in the constructor raises no events.
''' </summary>
Public Class LibraryROMs
    Implements IGroup

#Region "Fields"
    Public Event GroupItemsChanged As IGroup.GroupItemsChangedEventHandler Implements IGroup.GroupItemsChanged

    Public Event ItemChanged As IGroupItem.ItemChangedEventHandler Implements IGroupItem.ItemChanged

    Private mcItems As New Collection

    Private ReadOnly mbExpanded As Boolean

    ''' <summary>
    ''' Each instance gets a fresh GUID, so the group's identity is not kept between runs.
    ''' </summary>
    Private muGUID As Guid = Guid.NewGuid
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Loads every file in Library.WaveROMPath as XML into a DWGSROM keyed by its GUID string. A
    ''' file that cannot be read, or a second file with the same GUID, is skipped.
    ''' </summary>
    Public Sub New()
        For Each filePath In System.IO.Directory.GetFiles(Library.WaveROMPath)
            Try
                Dim XML As New Xml.XmlDocument
                XML.Load(filePath)
                Dim ROM As New DWGSROM(XML)
                ' The handler is attached only after the keyed add succeeds, so a skipped file
                ' leaves no listener behind.
                mcItems.Add(ROM, ROM.GUID.ToString)
                AddHandler ROM.ItemChanged, AddressOf _ItemChanged
            Catch ex As Exception
            End Try
        Next
    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property GUID As Guid Implements IGroupItem.GUID
        Get
            Return muGUID
        End Get
    End Property

    Public Property Name As String Implements IGroupItem.Name
        Get
            ' The name is fixed; the setter discards any value.
            Return "DWGS WaveROMs"
        End Get
        Set(value As String)

        End Set
    End Property

    Public ReadOnly Property FriendlyTypeName As String Implements IGroupItem.FriendlyTypeName
        Get
            Return Name
        End Get
    End Property

    Public ReadOnly Property CanSetName As Boolean Implements IGroupItem.CanSetName
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Count As Integer Implements IGroup.Count
        Get
            Return mcItems.Count
        End Get
    End Property

    ''' <summary>
    ''' The underlying VB Collection is 1-based, so Item(1) is the first ROM loaded or added.
    ''' </summary>
    Default Public ReadOnly Property Item(Index As Integer) As DWGSROM
        Get
            Return mcItems(Index)
        End Get
    End Property

    Private ReadOnly Property _Item(Index As Integer) As IGroupItem Implements IGroup.Item
        Get
            Return CType(mcItems(Index), DWGSROM)
        End Get
    End Property
#End Region

    Public Overloads Sub Add(WaveROM As DWGSROM)
        ' Duplicates are detected by GUID string, so a different DWGSROM object with an equal GUID
        ' is ignored and raises no event.
        If Not mcItems.Contains(WaveROM.GUID.ToString) Then
            mcItems.Add(WaveROM, WaveROM.GUID.ToString)
            AddHandler WaveROM.ItemChanged, AddressOf _ItemChanged
            RaiseEvent GroupItemsChanged(Me, New IGroup.GroupItemChangedEventArgs(WaveROM, IGroup.GroupItemChangedEventArgs.GroupItemChangeType.ItemAdded))
        End If
    End Sub

    Public Function Contains(Item As DWGSROM) As Boolean
        Return Item IsNot Nothing AndAlso mcItems.Contains(Item.GUID.ToString)
    End Function

    Public Sub Remove(Item As DWGSROM)
        If Me.Contains(Item) Then
            ' The key is removed first, so Contains already returns False when the file is deleted
            ' and the event fires; if the delete throws, the ROM has already left the collection.
            mcItems.Remove(Item.GUID.ToString)
            System.IO.File.Delete(Library.WaveROMPath & Item.GUID.ToString & ".xml")
            RemoveHandler Item.ItemChanged, AddressOf _ItemChanged
            RaiseEvent GroupItemsChanged(Me, New IGroup.GroupItemChangedEventArgs(Item, IGroup.GroupItemChangedEventArgs.GroupItemChangeType.ItemRemoved))
        End If
    End Sub

    ''' <summary>
    ''' Enumerates the DWGSROM objects themselves, in insertion order.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mcItems.GetEnumerator
    End Function

    Public Function GetItemEnumerator() As IEnumerator(Of IGroupItem) Implements IEnumerable(Of IGroupItem).GetEnumerator
        Return New GroupEnumerator(Me)
    End Function

    Public Function GetIcon(Width As Integer, Height As Integer, ForeGroundBrush As Brush) As Bitmap Implements IGroupItem.GetIcon
        Return ImageHelper.StretchImage(Width, Height, My.Resources.ROMType_Generic)
    End Function

    ''' <summary>
    ''' Relays a child ROM's change so that group listeners need to subscribe only to
    ''' GroupItemsChanged.
    ''' </summary>
    Private Sub _ItemChanged(sender As IGroupItem, e As EventArgs)
        RaiseEvent GroupItemsChanged(Me, New IGroup.GroupItemChangedEventArgs(sender, IGroup.GroupItemChangedEventArgs.GroupItemChangeType.ItemChanged))
    End Sub
End Class
