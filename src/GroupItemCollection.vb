''' <summary>
''' Holds a named group of IGroupItem objects in a Collection keyed by each item's GUID string, so
''' the same item is never stored twice. Add, Remove and Clear change membership and raise
''' GroupItemsChanged. Each member's ItemChanged handler is attached on Add and detached on Remove
''' or Clear, and _ItemChanged relays those changes as GroupItemsChanged. Renaming the group itself
''' raises ItemChanged, and both enumerators are built by GroupEnumerator over this instance.
''' </summary>
Public Class GroupItemCollection
    Implements IGroup

    Public Event GroupItemsChanged As IGroup.GroupItemsChangedEventHandler Implements IGroup.GroupItemsChanged
    Public Event ItemChanged As IGroupItem.ItemChangedEventHandler Implements IGroupItem.ItemChanged

    ''' <summary>
    ''' Keyed by GUID string; positional access through Item is 1-based, as in any Visual Basic
    ''' Collection.
    ''' </summary>
    Private mcItems As New Collection


#Region "Constructors"

    Public Sub New()
    End Sub

    Public Sub New(Name As String)
        msName = Name
    End Sub

#End Region ' Constructors

#Region "Properties"


    Public ReadOnly Property GUID() As Guid Implements IGroupItem.GUID
        Get
            Return muGUID
        End Get
    End Property
    ''' <summary>
    ''' Created once per instance and never reassigned, so it is a stable key for this group when it
    ''' is held elsewhere.
    ''' </summary>
    Private muGUID As Guid = Guid.NewGuid

    Public Property Name() As String Implements IGroupItem.Name
        Get
            Return msName
        End Get
        Set(ByVal value As String)
            msName = value
            ' Raised on every assignment, even if the new name equals the old one.
            RaiseEvent ItemChanged(Me, EventArgs.Empty)
        End Set
    End Property
    Private msName As String = ""


    Public ReadOnly Property FriendlyTypeName() As String Implements IGroupItem.FriendlyTypeName
        Get
            Return "Group Item Collection"
        End Get
    End Property

    Public ReadOnly Property CanSetName As Boolean Implements IGroupItem.CanSetName
        Get
            Return True
        End Get
    End Property
#End Region ' Properties

#Region "Methods"
#Region "Collection Functions"


    Public ReadOnly Property Count As Integer Implements IGroup.Count
        Get
            Return mcItems.Count
        End Get
    End Property


    Public ReadOnly Property Item(ByVal Index As Integer) As IGroupItem Implements IGroup.Item
        Get
            ' Index 1 returns the first item; 0 or Count + 1 throws.
            Return CType(mcItems.Item(Index), IGroupItem)
        End Get
    End Property


    Public Function Contains(Item As IGroupItem) As Boolean
        ' Membership is decided by GUID key, not by reference.
        Return mcItems.Contains(Item.GUID.ToString)
    End Function

    Public Sub Add(ByVal Item As IGroupItem)
        ' A repeated Add does nothing, so no second handler is attached and no event is raised.
        If Not Contains(Item) Then
            mcItems.Add(Item, Item.GUID.ToString)
            AddHandler Item.ItemChanged, AddressOf _ItemChanged
            RaiseEvent GroupItemsChanged(Me, New IGroup.GroupItemChangedEventArgs(Item, IGroup.GroupItemChangedEventArgs.GroupItemChangeType.ItemAdded))
        End If
    End Sub

    Public Sub Remove(ByVal Item As IGroupItem)
        If Contains(Item) Then
            mcItems.Remove(Item.GUID.ToString)
            ' Detaching keeps a removed item's later changes from being reported by this group.
            RemoveHandler Item.ItemChanged, AddressOf _ItemChanged
            RaiseEvent GroupItemsChanged(Me, New IGroup.GroupItemChangedEventArgs(Item, IGroup.GroupItemChangedEventArgs.GroupItemChangeType.ItemRemoved))
        End If
    End Sub

    Public Sub Clear()
        ' Clearing an empty group raises no event.
        If Count > 0 Then
            For Each oItem As IGroupItem In mcItems
                RemoveHandler oItem.ItemChanged, AddressOf _ItemChanged
            Next
            mcItems.Clear()
            ' ListCleared carries Nothing as its item.
            RaiseEvent GroupItemsChanged(Me, New IGroup.GroupItemChangedEventArgs(Nothing, IGroup.GroupItemChangedEventArgs.GroupItemChangeType.ListCleared))
        End If
    End Sub


#End Region ' Collection Functions


    Public Function GetIcon(Width As Integer, Height As Integer, ForeGroundBrush As System.Drawing.Brush) As System.Drawing.Bitmap Implements IGroupItem.GetIcon
        ' Returns a blank bitmap of the requested size.
        Return New System.Drawing.Bitmap(Width, Height)
    End Function

#Region "Enumerator Functions"
    Public Function GetItemEnumerator() As IEnumerator(Of IGroupItem) Implements IEnumerable(Of IGroupItem).GetEnumerator
        Return New GroupEnumerator(Me)
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return New GroupEnumerator(Me)
    End Function
#End Region ' Enumerator Functions

    ''' <summary>
    ''' Re-raises a member's change as a GroupItemsChanged event of type ItemChanged.
    ''' </summary>
    Private Sub _ItemChanged(sender As IGroupItem, e As EventArgs)
        RaiseEvent GroupItemsChanged(Me, New IGroup.GroupItemChangedEventArgs(sender, IGroup.GroupItemChangedEventArgs.GroupItemChangeType.ItemChanged))
    End Sub

#End Region ' Methods

End Class
