''' <summary>
''' Walks a group through its one-based Item(1) to Item(Count), reading Count at each step.
''' </summary>
Public Class GroupEnumerator
    Implements IEnumerator(Of IGroupItem)

    Private ReadOnly moGroup As IGroup
    ''' <summary>
    ''' Starts at 0, before Item(1), because MoveNext increments before it checks.
    ''' </summary>
    Private miIndex As Integer

    Public Sub New(Group As IGroup)
        moGroup = Group
    End Sub

    Public ReadOnly Property Current As IGroupItem Implements IEnumerator(Of IGroupItem).Current
        Get
            Return moGroup.Item(miIndex)
        End Get
    End Property

    Private ReadOnly Property Current1 As Object Implements IEnumerator.Current
        Get
            Return Current
        End Get
    End Property

    Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
        miIndex += 1
        ' Count is read on every call, so items added or removed during the walk move its end.
        ' With Count 3, the fourth call moves to 4 and returns False.
        Return miIndex <= moGroup.Count
    End Function

    Public Sub Reset() Implements IEnumerator.Reset
        ' Returns to the position before Item(1); the next MoveNext lands on the first item again.
        miIndex = 0
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
