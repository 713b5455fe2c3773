''' <summary>
''' A class derived from List(Of ) that raises <see cref="ListChanged"/> when an item is added or removed from the list.
''' </summary>
Public Class CallbackList(Of T)
  Inherits List(Of T)

#Region " Changed Event Framework "

	''' <summary>
	''' Raised when an item is added or removed from the <see cref="CallbackList(Of T)"/>.
	''' </summary>
	''' <param name="sender">The <see cref="CallbackList(Of T)"/> that has changed.</param>
	''' <param name="e">A <see cref="ListChangedEventArgs"/> object used to provide info about the change triggering this event.</param>
	Public Event ListChanged(sender As Object, e As ListChangedEventArgs)


#End Region

#Region " Constructors "

	''' <summary>
	''' Create a new <see cref="CallbackList(Of T)"/> object.
	''' </summary>
	''' <param name="Unique">A <see cref="Boolean"/> value indicating whether the sender must be unique to be included in list.</param>
	Public Sub New(Unique As Boolean)
		mUniqueItems = Unique
	End Sub

	''' <summary>
	''' Create a new <see cref="CallbackList(Of T)"/> object.
	''' </summary>
	Public Sub New()
		mUniqueItems = False
	End Sub

#End Region

#Region " Properties "

	''' <summary>
	''' Set only by the constructors, so the unique rule cannot change once the list exists.
	''' </summary>
	Private ReadOnly mUniqueItems As Boolean

#End Region

#Region " Item Accessor "

	''' <summary>
	''' Returns object at specidfied <paramref name="index"/>, without throwing exception if <paramref name="index"/> is out of range.
	''' </summary>
	''' <param name="index">Index to retrieve</param>
	''' <returns>Object at <paramref name="index"/>, or Nothing if out of range.</returns>
	''' <remarks>
	'''  This property is used to avoid Exceptions that would otherwise be capturing in an Index Out Of Range situation. Returning Nothing (or casting to Nothing) is a trivial operation and reduces execution and debugging overhead and spew considerably.
	''' </remarks>
	Default Overloads ReadOnly Property Item(index As Integer) As T
		Get
			' Returns Nothing rather than throwing. For a value type T that is the type's default,
			' such as 0, which cannot be told apart from a stored default value.
			If index < 0 OrElse index >= Count Then
				Return Nothing
			End If
			Return MyBase.Item(index)
		End Get
	End Property

#End Region

	''' <summary>
	''' Adds an object to the end of the <see cref="CallbackList(Of T)"/>.
	''' </summary>
	''' <param name="item">The object to be added to the  end of the <see cref="CallbackList(Of T)"/>.
	''' The value can be Nothing for reference types. </param>
	''' <returns>False if the object is (1) already in the list and (2) the list is set to unique, else True</returns>
	''' <remarks>
	''' <see cref="CallbackList(Of T)"/> accepts Nothing as a valid value for reference types and allows duplicate elements.
	''' </remarks>
	Overloads Function Add(item As T) As Boolean
		' These members hide the List(Of T) methods rather than override them, so calls made
		' through a List(Of T) reference reach the base methods and raise no event. Contains scans
		' with the default equality comparer. A rejected duplicate returns False and raises no
		' event.
		If mUniqueItems AndAlso Contains(item) Then Return False

		MyBase.Add(item)

		' Raised after the base add, so handlers already see the new item in the list. If a
		' handler throws, the item stays added.
		RaiseEvent ListChanged(Me, New ListChangedEventArgs(item, ListChangedEventArgs.ChangeType.ItemAdded))
		Return True
	End Function

	''' <summary>
	''' Adds the elements of the specified collection to the end of the <see cref="CallbackList(Of T)"/>.
	''' </summary>
	''' <param name="collection">The collection whose elements should be added to the end of the <see cref="CallbackList(Of T)"/>. The collection itself cannot be Nothing, but it can contain elements that are Nothing, if type T is a reference type.</param>
	''' <remarks>
	''' Allows for calls to .AddRange in a more DOT Net compatible manner. e.g.:
	''' <example>
	'''   Friend Property Whatever() As New CallbackList(Of Integer)(True)
	'''   Dim blahs() As Integer = {23, 43, 3, 234, 234, 23}
	'''   
	''' </example></remarks>
	Overloads Sub AddRange(collection As IEnumerable(Of T))
		For Each i In collection
			' Each element goes through Add, so the unique setting applies and one event is raised
			' per accepted element. Duplicates inside the collection itself are also dropped. {23,
			' 43, 3, 234, 234, 23} added to an empty unique list stores 4 items and raises 4
			' events. A collection of Nothing throws at the For Each.
			Add(i)
		Next
	End Sub

	''' <summary>
	''' Removes an object from <see cref="CallbackList(Of T)"/>.
	''' </summary>
	''' <param name="item">The object to be removed from the <see cref="CallbackList(Of T)"/>. Can only be null reference (Nothing in Visual Basic) for reference types. </param>
	''' <returns>True if item was successfully removed from <see cref="CallbackList(Of T)"/>; otherwise, False. </returns>
	Overloads Function Remove(item As T) As Boolean
		' Base Remove takes only the first matching occurrence. A miss returns False and raises no
		' event.
		If Not MyBase.Remove(item) Then Return False

		RaiseEvent ListChanged(Me, New ListChangedEventArgs(item, ListChangedEventArgs.ChangeType.ItemRemoved))
		Return True
	End Function

	''' <summary>
	''' Removes the element at the specified index of the <see cref="CallbackList(Of T)"/>.
	''' </summary>
	''' <param name="index">The zero-based index of the element to remove.
	''' index is less than 0 - OR - index is equal to or greater than <see cref="CallbackList(Of T).Count"/>.
	''' </param>
	''' <remarks>
	''' index is less than 0 - OR - index is equal to or greater than <see cref="CallbackList(Of T).Count"/>.
	''' </remarks>
	Overloads Function RemoveAt(index As Integer) As Boolean
		' An out-of-range index returns False instead of throwing, and no event is raised.
		If index < 0 OrElse index >= Count Then Return False

		' Read the item before removing it so the event can still report which item left.
		Dim i = MyBase.Item(index)
		MyBase.RemoveAt(index)
		RaiseEvent ListChanged(Me, New ListChangedEventArgs(i, ListChangedEventArgs.ChangeType.ItemRemoved))
		Return True
	End Function

	''' <summary>
	''' Removes a range of elements from the <see cref="CallbackList(Of T)"/>.
	''' </summary>
	''' <param name="index">The zero-based starting index of the range of elements to remove.</param>
	''' <param name="count">The number of elements to remove.
	'''  index is less than 0 - OR - count is less than 0.- OR -index and count do not denote a valid range of elements in the <see cref="CallbackList(Of T)"/>.
	'''  </param>
	Overloads Sub RemoveRange(index As Integer, count As Integer)
		For i = 1 To count
			' Removes at the same index on each pass, because every removal shifts the later items
			' down. Items 0 to 3 with index 2 and count 3 remove items 2 and 3, and the third pass
			' finds nothing to remove. A negative index or a count of zero or less removes nothing
			' and raises no event.
			If index >= 0 And index < Me.Count Then
				Dim o As T = MyBase.Item(index)
				MyBase.RemoveAt(index)
				RaiseEvent ListChanged(Me, New ListChangedEventArgs(o, ListChangedEventArgs.ChangeType.ItemRemoved))
			End If
		Next

	End Sub

	''' <summary>
	''' Inserts an element into the <see cref="CallbackList(Of T)"/> at the specified index.
	''' </summary>
	''' <param name="index">The zero-based index at which item should be inserted.
	'''  index is less than 0 - OR - index is equal to or greater than <see cref="CallbackList(Of T).Count"/>.
	''' </param>
	''' <param name="item">The object to insert. The value can be Nothing for reference types.</param>
	Overloads Sub Insert(index As Integer, item As T)
		' Base Insert throws on a bad index before the event line is reached, so no event is
		' raised for a failed insert.
		MyBase.Insert(index, item)

		RaiseEvent ListChanged(Me, New ListChangedEventArgs(item, ListChangedEventArgs.ChangeType.ItemAdded))

	End Sub

	''' <summary>
	''' Removes all elements from the <see cref="CallbackList(Of T)"/>.
	''' </summary>
	Overloads Sub Clear()
		MyBase.Clear()

		' Raised even when the list was already empty. The args carry ListCleared with Item left
		' as Nothing.
		RaiseEvent ListChanged(Me, New ListChangedEventArgs)
	End Sub


#Region "Callback Event Args"

	''' <summary>
	''' Provides access to information expected for a change to a <see cref="CallbackList(Of T)"/>.
	''' </summary>
	Public Class ListChangedEventArgs
		Inherits EventArgs

		''' <summary>
		''' Implements backing field for <see cref="Change"/>.
		''' </summary>
		Private _Change As ChangeType = ChangeType.ListCleared
		''' <summary>
		''' Implements backing field for <see cref="Item"/>.
		''' </summary>
		Private _Item As T = Nothing

		''' <summary>
		''' Create a new <see cref="ListChangedEventArgs"/> object for a CLear event.
		''' </summary>
		''' <remarks>
		'''  Defaults to ChangeType = ListCleared, and Item will be left as Nothing.
		''' </remarks>
		Public Sub New()
			' nothing to do here, remarks say how we set up the <see cref="ListChangedEventArgs"/>.
		End Sub
		''' <summary>
		''' Create a new <see cref="ListChangedEventArgs"/> object for an Add or Remove event.
		''' </summary>
		''' <param name="Item">Item added or removed </param>
		''' <param name="Change">Indicates the type of change to <see cref="CallbackList(Of T)"/>: ItemAdded or ItemRemoved</param>
		Public Sub New(Item As T, Change As ChangeType)
			_Item = Item
			_Change = Change
		End Sub

		''' <summary>
		''' Returns the item added/removed from the <see cref="CallbackList(Of T)"></see> if it has changed.
		''' </summary>
		''' <value>An instance of T.</value>
		''' <returns>Item added or removed</returns>
		''' <remarks>
		'''  This value will be null for events referring to a Clear operation.
		'''  </remarks>
		Public ReadOnly Property Item As T
			Get
				Return _Item
			End Get
		End Property
		''' <summary>
		''' Indicates the type of change to <see cref="CallbackList(Of T)"/>: ItemAdded, ItemRemoved or ListCleared.
		''' </summary>
		''' <value>A member of <see cref="ChangeType"/>.</value>
		''' <returns>The type <see cref="ChangeType"/> that indicates what change occurred to the <see cref="CallbackList(Of T)"/>.</returns>
		Public ReadOnly Property Change As ChangeType
			Get
				Return _Change
			End Get
		End Property
		''' <summary>
		''' Indicates the type of change made to the <see cref="CallbackList(Of T)"></see>. 
		''' </summary>
		Public Enum ChangeType
			''' <summary>
			'''  Indicates an item was Added to the <see cref="CallbackList(Of T)"></see>. 
			''' </summary>
			ItemAdded
			''' <summary>
			'''  Indicates an item was Removed from the <see cref="CallbackList(Of T)"></see>. 
			''' </summary>
			ItemRemoved
			''' <summary>
			'''  Indicates the <see cref="CallbackList(Of T)"></see> was cleared. 
			''' </summary>
			ListCleared
		End Enum
	End Class


#End Region

End Class
