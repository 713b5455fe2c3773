''' <summary>
''' A named group of waves keyed by their GUID strings and kept in insertion order. Adds, removals,
''' clears and changes to members are reported through GroupItemsChanged.
''' </summary>
Public Class CollectionWave
    Implements IGroup

    Public Event ItemChanged(sender As IGroupItem, e As System.EventArgs) _
    Implements IGroupItem.ItemChanged

    Public Event GroupItemsChanged(sender As IGroup,
                                  e As IGroup.GroupItemChangedEventArgs) _
         Implements IGroup.GroupItemsChanged

    Private muGUID As Guid = Guid.NewGuid
    Private msName As String = Nothing
    Private mcolData As New Collection
    Private ReadOnly mbEditable As Boolean

    ''' <summary>
    ''' Creates a new editable CollectionWaveForm with the given name
    ''' </summary>
    ''' <param name="Name">The name of the collection</param>
    Public Sub New(Name As String)
        msName = Name
        mbEditable = True
    End Sub

    Public Sub New()
        mbEditable = True
    End Sub

    Public ReadOnly Property GUID As Guid Implements IGroupItem.GUID
        Get
            Return muGUID
        End Get
    End Property

    ''' <summary>
    ''' Sets or returns the name of the collection
    ''' </summary>
    Public Property Name As String Implements IGroupItem.Name
        Get
            ' An unset name reads as an empty string.
            If msName Is Nothing Then
                Return ""
            Else
                Return msName
            End If
        End Get

        Set(value As String)
            ' A name can always be set while it is Nothing, even when CanSetName is False.
            ' ItemChanged is raised even if the value is unchanged.
            If Me.CanSetName Or msName Is Nothing Then
                msName = value
                RaiseEvent ItemChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    ''' <summary>
    '''  Returns the friendly type name
    ''' </summary>
    Public ReadOnly Property FriendlyTypeName As String Implements IGroupItem.FriendlyTypeName
        Get
            ' The name doubles as the friendly type name.
            Return Name
        End Get

    End Property


    ''' <summary>
    ''' True if the name is editable
    ''' </summary>
    Public Overridable ReadOnly Property CanSetName As Boolean Implements IGroupItem.CanSetName
        Get
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Adds an waveform to the collection
    ''' </summary>
    ''' <param name="Item">The waveform to add</param>
    Public Function Add(Item As WaveAbstract, Optional Before As WaveAbstract = Nothing,
                           Optional After As WaveAbstract = Nothing) As Boolean

        If mbEditable Then
            Try
                Dim sBefore As String = Nothing
                Dim sAfter As String = Nothing
                If Before IsNot Nothing Then sBefore = Before.GUID.ToString()
                If After IsNot Nothing Then sAfter = After.GUID.ToString()
                ' Collection.Add throws on a duplicate GUID, when both Before and After are given,
                ' or when either one is not in the collection. The Catch then skips the handlers
                ' and the event, and returns False.
                mcolData.Add(Item, Item.GUID.ToString(), sBefore, sAfter)

                ' Handlers are attached only after a successful insert, so each successful Add
                ' hooks the wave once.
                AddHandler Item.CalculationComplete, AddressOf Wave_CalculationComplete
                AddHandler Item.ItemChanged, AddressOf Wave_NameChanged
                RaiseEvent GroupItemsChanged(Me,
                    New IGroup.GroupItemChangedEventArgs(Item,
                        IGroup.GroupItemChangedEventArgs.GroupItemChangeType.ItemAdded))

            Catch ex As Exception
                Return False
            End Try

            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns the number of items contained by the collection
    ''' </summary>
    Public ReadOnly Property Count As Integer Implements IGroup.Count
        Get
            Return mcolData.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns the item at the given index
    ''' </summary>
    ''' <param name="Index">The one-based index of the item</param>
    Default Public ReadOnly Property Item(Index As Integer) As WaveAbstract
        Get
            ' One-based; an index outside 1 to Count throws.
            Return mcolData.Item(Index)
        End Get

    End Property

    Private ReadOnly Property _Item(Index As Integer) As IGroupItem Implements IGroup.Item
        Get
            Return Item(Index)
        End Get
    End Property

    ''' <summary>
    ''' Returns the item with the given guid
    ''' </summary>
    ''' <param name="guid">The GUID of the item</param>
    Default Public ReadOnly Property Item(guid As Guid) As WaveAbstract
        Get
            ' Unknown GUIDs return Nothing instead of throwing.
            If mcolData.Contains(guid.ToString()) Then
                Return mcolData.Item(guid.ToString())
            Else
                Return Nothing
            End If
        End Get

    End Property

    ''' <summary>
    ''' Clears all children waves from the collection
    ''' </summary>
    Public Sub Clear()
        ' The event carries Nothing as its item, so listeners must allow a null item for
        ' ListCleared. The waves' handlers are detached first.
        For Each Item As WaveAbstract In mcolData
            Unhook(Item)
        Next
        mcolData.Clear()
        RaiseEvent GroupItemsChanged(Me,
         New IGroup.GroupItemChangedEventArgs(Nothing,
             IGroup.GroupItemChangedEventArgs.GroupItemChangeType.ListCleared))
    End Sub

    ''' <summary>
    ''' REturns true if the given item is a child of this group
    ''' </summary>
    ''' <param name="Item">The item to look for</param>
    Public Function Contains(Item As WaveAbstract) As Boolean

        If Item Is Nothing Then
            Return False
        Else
            Return mcolData.Contains(Item.GUID.ToString())
        End If

    End Function

    ''' <summary>
    ''' Removes the child waveform from the collection
    ''' </summary>
    ''' <param name="wave">The waveform to remove</param>
    Public Sub Remove(wave As WaveAbstract)
        If wave IsNot Nothing Then
            ' The lookup is by GUID, so a different instance with the same GUID removes the stored
            ' wave, and the event reports the stored one. A wave not in the collection is ignored
            ' without an event.
            Dim Item As WaveAbstract = Me(wave.GUID)
            If Item IsNot Nothing Then
                mcolData.Remove(wave.GUID.ToString())
                Unhook(Item)
                RaiseEvent GroupItemsChanged(Me,
                    New IGroup.GroupItemChangedEventArgs(Item,
                        IGroup.GroupItemChangedEventArgs.GroupItemChangeType.ItemRemoved))
            End If
        End If
    End Sub


    ''' <summary>
    ''' Removes the child wave at the given index from the 
    ''' collection
    ''' </summary>
    ''' <param name="Index">The one-based index of the item</param>
    Public Sub Remove(Index As Integer)

        'get the object for the notification event
        Dim Item As WaveAbstract = Me(Index)
        ' The wave is read before removing, since the index no longer refers to it afterwards. An
        ' invalid index throws before any event.
        mcolData.Remove(Index)
        Unhook(Item)
        RaiseEvent GroupItemsChanged(Me,
            New IGroup.GroupItemChangedEventArgs(Item,
                 IGroup.GroupItemChangedEventArgs.GroupItemChangeType.ItemRemoved))
    End Sub

    ''' <summary>
    ''' Returns an enumerator over the child objects.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Yields the stored waves in collection order.
        Return mcolData.GetEnumerator
    End Function

    ''' <summary>
    ''' Detaches the handlers that Add attached, so a wave that has left stops reporting here.
    ''' </summary>
    Private Sub Unhook(Item As WaveAbstract)
        RemoveHandler Item.CalculationComplete, AddressOf Wave_CalculationComplete
        RemoveHandler Item.ItemChanged, AddressOf Wave_NameChanged
    End Sub

    ''' <summary>
    ''' Member recalculations and item changes are both forwarded as ItemChanged with the member as
    ''' the item.
    ''' </summary>
    Private Sub Wave_CalculationComplete(Sender As WaveAbstract, e As EventArgs)
        RaiseEvent GroupItemsChanged(Me,
                    New IGroup.GroupItemChangedEventArgs(Sender,
                         IGroup.GroupItemChangedEventArgs.GroupItemChangeType.ItemChanged))
    End Sub

    Private Sub Wave_NameChanged(Sender As IGroupItem, e As EventArgs)
        RaiseEvent GroupItemsChanged(Me,
                    New IGroup.GroupItemChangedEventArgs(Sender,
                         IGroup.GroupItemChangedEventArgs.GroupItemChangeType.ItemChanged))
    End Sub

    Public Class CollectionWaveChangedArgs
       Inherits EventArgs
        Public Enum ChangeAction

            ''' <summary>
            ''' Collection has been cleared
            ''' </summary>
            CollectionCleared

            ''' <summary>
            ''' An item has been added
            ''' </summary>
            ItemAdded

            ''' <summary>
            ''' An item has been removed
            ''' </summary>
            ItemRemoved

            ''' <summary>
            ''' An item has been changed
            ''' </summary>
            ItemChanged
        End Enum

        Friend Sub New(Item As WaveAbstract, Action As ChangeAction)
            Me._Item = Item
            Me._Action = Action
        End Sub

        Public ReadOnly Property Item As WaveAbstract
        Public ReadOnly Property Action As ChangeAction
    End Class

    ''' <summary>
    ''' Always the library image stretched to the requested size, whatever brush is passed.
    ''' </summary>
    Public Function GetIcon(Width As Integer, Height As Integer, ForeGroundBrush As Brush) As Bitmap Implements IGroupItem.GetIcon
        Return ImageHelper.StretchImage(Width, Height, My.Resources.Icon_Library)
    End Function

    'Returns a generic enumerator for IGroupItems
    Public Function GetItemEnumerator() As IEnumerator(Of IGroupItem)
        Return New GroupEnumerator(Me)
    End Function

    Private Function GetEnumerator1() As IEnumerator(Of IGroupItem) Implements IEnumerable(Of IGroupItem).GetEnumerator
        Return Me.GetItemEnumerator()
    End Function
End Class
