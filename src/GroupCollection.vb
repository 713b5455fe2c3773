''' <summary>
''' The groups of a GroupListBox. Changes to the list of groups, and to the items of each group,
''' are reported after they are made.
''' </summary>
Public Class GroupCollection
    Implements IEnumerable(Of IGroup)

    ''' <summary>
    ''' Raised after the list of groups changes (a group added, or the list cleared), and also when
    ''' a group forwards its own ItemChanged.
    ''' </summary>
    Public Event GroupCollectionChanged(sender As GroupCollection, e As GroupCollectionChangedEventArgs)
    ''' <summary>
    ''' Raised for changes to the items inside a group, forwarded from that group's
    ''' GroupItemsChanged with the reporting group set as Group.
    ''' </summary>
    Public Event GroupCollectionItemsChanged(sender As GroupCollection, e As GroupCollectionItemsChangedEventArgs)

    ''' <summary>
    ''' Holds the groups in the order they were added; every group in it has both handlers attached
    ''' until Clear detaches them.
    ''' </summary>
    Private ReadOnly mlGroups As New List(Of IGroup)

    Public Class GroupCollectionChangedEventArgs
        Inherits EventArgs

        Public Enum GroupItemChangeType
            ItemAdded
            ItemRemoved
            ItemChanged
            ListCleared
        End Enum

        Public Sub New(Group As IGroup, ChangeType As GroupItemChangeType)
            Me.Group = Group
            Me.ChangeType = ChangeType
        End Sub

        Public ReadOnly Property Group As IGroup
        Public ReadOnly Property ChangeType As GroupItemChangeType
    End Class

    ''' <summary>
    ''' Reuses the base change type and adds the item that the group reported.
    ''' </summary>
    Public Class GroupCollectionItemsChangedEventArgs
        Inherits GroupCollectionChangedEventArgs

        Public Sub New(Group As IGroup, Item As IGroupItem, ChangeType As GroupItemChangeType)
            MyBase.New(Group, ChangeType)
            Me.Item = Item
        End Sub

        Public ReadOnly Property Item As IGroupItem
    End Class

    Public Sub Add(Group As IGroup)
        mlGroups.Add(Group)
        ' The collection listens to each group it holds, so changes inside a group reach
        ' subscribers of this collection.
        AddHandler Group.GroupItemsChanged, AddressOf Group_GroupItemsChanged
        AddHandler Group.ItemChanged, AddressOf Group_ItemChanged
        RaiseEvent GroupCollectionChanged(Me, New GroupCollectionChangedEventArgs(Group, GroupCollectionChangedEventArgs.GroupItemChangeType.ItemAdded))
    End Sub

    Public Sub Clear()
        For Each Group As IGroup In mlGroups
            ' Handlers are detached before the list is emptied, so cleared groups no longer raise
            ' events through this collection.
            RemoveHandler Group.GroupItemsChanged, AddressOf Group_GroupItemsChanged
            RemoveHandler Group.ItemChanged, AddressOf Group_ItemChanged
        Next
        mlGroups.Clear()
        ' ListCleared carries Nothing as its group, because it covers all groups at once.
        RaiseEvent GroupCollectionChanged(Me, New GroupCollectionChangedEventArgs(Nothing, GroupCollectionChangedEventArgs.GroupItemChangeType.ListCleared))
    End Sub

    ''' <summary>
    ''' True only for one of the groups themselves, not for the items they hold.
    ''' </summary>
    Public Function Contains(Item As IGroupItem) As Boolean
        ' TryCast gives Nothing for an item that is not an IGroup, so such an item is not found
        ' among the groups; a Nothing argument returns False before the search.
        Return Item IsNot Nothing AndAlso mlGroups.Contains(TryCast(Item, IGroup))
    End Function

    ''' <summary>
    ''' Searches the groups in the order they were added and returns the first that holds the item,
    ''' or Nothing when none does.
    ''' </summary>
    Public Function GroupOf(Item As IGroupItem) As IGroup
        For Each Group As IGroup In mlGroups
            If Group.Contains(Item) Then Return Group
        Next
        Return Nothing
    End Function

    Public Function GetEnumerator() As IEnumerator(Of IGroup) Implements IEnumerable(Of IGroup).GetEnumerator
        ' Hands out the list's own enumerator, so adding or clearing groups during a For Each
        ' throws InvalidOperationException.
        Return mlGroups.GetEnumerator
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function

    Private Sub Group_GroupItemsChanged(sender As IGroup, e As IGroup.GroupItemChangedEventArgs)
        ' Passes on the group's item and change type, with the group itself as the Group of the
        ' new args.
        RaiseEvent GroupCollectionItemsChanged(Me, New GroupCollectionItemsChangedEventArgs(sender, e.Item, e.ChangeType))
    End Sub

    Private Sub Group_ItemChanged(sender As IGroupItem, e As EventArgs)
        ' The item that raised ItemChanged is passed as the group of the args.
        RaiseEvent GroupCollectionChanged(Me, New GroupCollectionChangedEventArgs(sender, GroupCollectionChangedEventArgs.GroupItemChangeType.ItemChanged))
    End Sub
End Class
