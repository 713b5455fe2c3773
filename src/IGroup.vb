''' <summary>
''' A group item that is also an enumerable collection of group items, so one group can sit inside
''' another. GroupItemsChanged passes the group and arguments pairing the affected item with one of
''' four change kinds: added, removed, changed or list cleared.
''' </summary>
Public Interface IGroup
Inherits IGroupItem, IEnumerable(Of IGroupItem)

	Event GroupItemsChanged(ByVal sender As IGroup, ByVal e As GroupItemChangedEventArgs)

	ReadOnly Property Count As Integer
	''' <summary>
	''' One-based, as in the Visual Basic Collections the groups keep.
	''' </summary>
	ReadOnly Property Item(ByVal Index As Integer) As IGroupItem

	Class GroupItemChangedEventArgs : Inherits System.EventArgs
		Enum GroupItemChangeType
			ItemAdded
			ItemRemoved
			ItemChanged
			ListCleared
		End Enum

		Private moItem As IGroupItem
		Private meChangeType As GroupItemChangeType

		Sub New(ByVal Item As IGroupItem, ByVal ChangeType As GroupItemChangeType)
			moItem = Item
			meChangeType = ChangeType
		End Sub

		ReadOnly Property Item As IGroupItem
			Get
				Return moItem
			End Get
		End Property

		ReadOnly Property ChangeType As GroupItemChangeType
			Get
				Return meChangeType
			End Get
		End Property
	End Class

End Interface
