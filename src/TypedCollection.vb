''' <summary>
''' Generic Collection
''' </summary>
''' <typeparam name="T">The Type of Items within the Collection</typeparam>
Public Class TypedCollection(Of T)
    Implements IEnumerable(Of T)

    ''' <summary>
    ''' Fires if an Item is added, removed or if the collection is cleared
    ''' </summary>
    ''' <param name="sender">TypedCollection</param>
    ''' <param name="e">Event Arguments<see cref="CollectionChangedEventArgs"/></param>
    Public Event CollectionChanged(sender As Object, e As CollectionChangedEventArgs)
    ''' <summary>
    ''' Backed by a VB Collection, so positions are 1-based and keys are optional. Adding a key
    ''' that already exists throws ArgumentException, and key lookups ignore case.
    ''' </summary>
    Private mcItems As New Collection

    ''' <summary>
    ''' Count of Items in Collection
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return mcItems.Count
        End Get
    End Property

    ''' <summary>
    ''' Gets an Item by Index
    ''' </summary>
    ''' <param name="Index">Index (1 based)</param>
    ''' <returns>The Item</returns>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As T
        Get
            ' An index outside 1..Count returns Nothing (the default of T) instead of
            ' throwing. For value types this can't be told apart from a stored default value.
            If Index > 0 And Index <= Count() Then
                Return mcItems(Index)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets an Item by Key
    ''' </summary>
    ''' <param name="Key">Key of the Item</param>
    ''' <returns>The Item</returns>
    Default Public ReadOnly Property Item(ByVal Key As String) As T
        Get
            ' A missing key returns Nothing rather than throwing.
            If Contains(Key) Then
                Return mcItems(Key)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Removes an Item
    ''' </summary>
    ''' <param name="Index">Index</param>
    ''' <returns>Success</returns>
    Public Function Remove(ByVal Index As Integer) As Boolean
        If (Index > 0 And Index <= Count) Then
            ' The item is read before removal so the event can still carry it.
            Dim removedItem As T = Item(Index)
            mcItems.Remove(Index)
            RaiseEvent CollectionChanged(Me, New CollectionChangedEventArgs(CollectionChangedEventArgs.ChangeType.ItemRemoved, removedItem))
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Removes an Item
    ''' </summary>
    ''' <param name="Key">Key</param>
    ''' <returns>Success</returns>
    Public Function Remove(ByVal Key As String) As Boolean
        If Contains(Key) Then
            Dim removedItem As T = Item(Key)
            mcItems.Remove(Key)
            RaiseEvent CollectionChanged(Me, New CollectionChangedEventArgs(CollectionChangedEventArgs.ChangeType.ItemRemoved, removedItem))
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Adds an Item
    ''' </summary>
    ''' <param name="Item">Item</param>
    ''' <param name="Key">Key</param>
    Public Sub Add(ByVal Item As T, Optional ByVal Key As String = Nothing)
        ' A Nothing key adds the item without a key. If Add throws, no event is raised.
        mcItems.Add(Item, Key)
        RaiseEvent CollectionChanged(Me, New CollectionChangedEventArgs(CollectionChangedEventArgs.ChangeType.ItemAdded, Item))
    End Sub

    ''' <summary>
    ''' Clears all Items
    ''' </summary>
    Public Sub Clear()
        mcItems.Clear()
        ' A cleared event carries Nothing as its item.
        RaiseEvent CollectionChanged(Me, New CollectionChangedEventArgs(CollectionChangedEventArgs.ChangeType.CollectionCleared, Nothing))
    End Sub

    ''' <summary>
    ''' Checks if a certain key exists
    ''' </summary>
    ''' <param name="Key">Key</param>
    ''' <returns>Exists</returns>
    Public Function Contains(ByVal Key As String) As Boolean
        Return mcItems.Contains(Key)
    End Function

    Public Class CollectionChangedEventArgs
        ''' <summary>
        ''' Type of collection change
        ''' </summary>
        Public Enum ChangeType
            ItemAdded
            ItemRemoved
            CollectionCleared
        End Enum

        Public Sub New(ByVal Change As ChangeType, ByVal Item As T)
            Me._Change = Change
            Me._Item = Item
        End Sub

        Private _Change As ChangeType
        Public ReadOnly Property Change() As ChangeType
            Get
                Return _Change
            End Get
        End Property

        Private _Item As T
        Public ReadOnly Property Item() As T
            Get
                Return _Item
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Gets a typed enumerator to loop through the collection
    ''' </summary>
    ''' <returns>Enumerator</returns>
    Public Function GetTypedEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
        Return New Enumerator(Of T)(Me)
    End Function

    ''' <summary>
    ''' Walks the owning collection through its 1-based indexer on every step. Items added or
    ''' removed during enumeration are not detected.
    ''' </summary>
    Public Class Enumerator(Of T2)
        Implements IEnumerator(Of T)

        Private mSource As TypedCollection(Of T)
        ''' <summary>
        ''' 0 is the position before the first item; Current there yields Nothing through the
        ''' indexer's range check.
        ''' </summary>
        Private mCurrent As Integer = 0

        Protected Friend Sub New(ByVal Source As TypedCollection(Of T))
            mSource = Source
        End Sub

        Public ReadOnly Property Current() As T Implements IEnumerator(Of T).Current
            Get
                Return mSource(mCurrent)
            End Get
        End Property

        Private ReadOnly Property ICurrent() As Object Implements IEnumerator.Current
            Get
                Return mSource(mCurrent)
            End Get
        End Property

        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            mCurrent += 1
            If mCurrent > mSource.Count Then
                ' Goes back to 0 once past the end, so a further MoveNext starts again at the
                ' first item.
                mCurrent = 0
                Return False
            Else
                Return True
            End If
        End Function

        Public Sub Reset() Implements IEnumerator.Reset
            mCurrent = 0
        End Sub

        Private disposedValue As Boolean

        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    mSource = Nothing
                End If
            End If
            Me.disposedValue = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class

    ''' <summary>
    ''' Gets an enumerator to loop through the collection
    ''' </summary>
    ''' <returns>Enumerator</returns>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return New Enumerator(Of T)(Me)
    End Function

End Class
