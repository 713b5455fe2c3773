''' <summary>
''' Keeps a linear undo and redo history for one WaveSample. It holds the samples the wave had when
''' the history was made and, for each recorded action, the samples right after it. miUndoIndex
''' marks the last applied action, with -1 for the starting state. Undo and Redo move the index by
''' one and push the matching array into the wave through SetSource, raising StateChanged with the
''' steps left each way.
''' </summary>
Public Class WaveEditHistory
    Public Event StateChanged(sender As WaveEditHistory, e As StateChangedEventArgs)

    ''' <summary>
    ''' Index of the action currently applied, from -1 (nothing applied) to Count - 1 (nothing to
    ''' redo).
    ''' </summary>
    Private miUndoIndex As Integer
    Private mlUndoActions As New RedoUndoActions

    Private moWave As WaveSample
    ''' <summary>
    ''' Used when undoing the first action, since no action holds the samples from before it.
    ''' </summary>
    Private ReadOnly msInitialState As Single()

    Public Sub New(ByVal Wave As WaveSample)
        moWave = Wave
        msInitialState = Wave.Samples
        miUndoIndex = -1
    End Sub

    Public ReadOnly Property Wave() As WaveSample
        Get
            Return moWave
        End Get
    End Property

    Public ReadOnly Property UndoActions() As RedoUndoActions
        Get
            Return mlUndoActions
        End Get
    End Property

    Public Sub RecordAction(ByVal Name As String)
        ' Recording after undos drops the redo branch: with 5 actions and the index at 2, items 4
        ' and then 3 are removed.
        For i As Integer = mlUndoActions.Count - 1 To miUndoIndex + 1 Step -1
            mlUndoActions.Remove(mlUndoActions.Item(i))
        Next

        ' Taken after the tool has changed the wave, so Result is the state to restore when
        ' redoing this action.
        Dim act As New WaveEditAction(Name, moWave.Samples())
        mlUndoActions.Add(act)
        miUndoIndex = mlUndoActions.Count - 1
        RaiseEvent StateChanged(Me, New StateChangedEventArgs(mlUndoActions.Count, 0))
    End Sub

    Public Function Undo() As Boolean
        If miUndoIndex = -1 Then
            Return False
        Else
            ' Undoing action i restores what came before it: the starting state for i = 0,
            ' otherwise the Result of action i - 1.
            If miUndoIndex = 0 Then
                moWave.SetSource(msInitialState)
            Else
                moWave.SetSource(mlUndoActions(miUndoIndex - 1).Result)
            End If
            miUndoIndex -= 1
            ' With 3 actions and the index going from 2 to 1, this reports 2 steps to undo and 1
            ' to redo.
            RaiseEvent StateChanged(Me, New StateChangedEventArgs(miUndoIndex + 1, mlUndoActions.Count - miUndoIndex - 1))
            Return True
        End If
    End Function

    Public Function Redo() As Boolean
        If miUndoIndex = mlUndoActions.Count - 1 Then
            Return False
        Else
            moWave.SetSource(mlUndoActions(miUndoIndex + 1).Result)
            miUndoIndex += 1
            RaiseEvent StateChanged(Me, New StateChangedEventArgs(miUndoIndex + 1, mlUndoActions.Count - miUndoIndex - 1))
            Return True
        End If
    End Function

    ''' <summary>
    ''' The action Undo would revert, or Nothing at the starting state.
    ''' </summary>
    Public ReadOnly Property NextUndoAction() As WaveEditAction
        Get
            If miUndoIndex = -1 Then
                Return Nothing
            Else
                Return mlUndoActions(miUndoIndex)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The action Redo would reapply, or Nothing when the last action is applied.
    ''' </summary>
    Public ReadOnly Property NextRedoAction() As WaveEditAction
        Get
            If miUndoIndex = mlUndoActions.Count - 1 Then
                Return Nothing
            Else
                Return mlUndoActions(miUndoIndex + 1)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Holds the redo/undo states and actions
    ''' </summary>
    Public Class RedoUndoActions
        Implements IEnumerable(Of WaveEditAction)

        Private mlItems As New List(Of WaveEditAction)

        Public ReadOnly Property Count() As Integer
            Get
                Return mlItems.Count
            End Get
        End Property

        ''' <summary>
        ''' Any index outside the list, such as -1, returns Nothing instead of throwing.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Integer) As WaveEditAction
            Get
                Try
                    Return mlItems(Index)
                Catch ex As Exception
                    Return Nothing
                End Try
            End Get
        End Property

        Protected Friend Sub Add(ByVal Item As WaveEditAction)
            mlItems.Add(Item)
        End Sub

        Protected Friend Sub Remove(ByVal Item As WaveEditAction)
            mlItems.Remove(Item)
        End Sub

        Protected Friend Sub Clear()
            mlItems.Clear()
        End Sub

        Protected Friend Function Contains(ByVal Item As WaveEditAction) As Boolean
            Return mlItems.Contains(Item)
        End Function

        Protected Friend Function IndexOf(ByVal Item As WaveEditAction) As Integer
            Return mlItems.IndexOf(Item)
        End Function

        Public Function GetActionEnumerator() As IEnumerator(Of WaveEditAction) Implements IEnumerable(Of WaveEditAction).GetEnumerator
            Return mlItems.GetEnumerator
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mlItems.GetEnumerator
        End Function

    End Class

    Public Class StateChangedEventArgs
        Inherits EventArgs

        Public Sub New(ByVal UndoCount As Integer, ByVal RedoCount As Integer)
            Me._UndoCount = UndoCount
            Me._RedoCount = RedoCount
        End Sub

        Private _UndoCount As Integer
        Public ReadOnly Property UndoCount() As Integer
            Get
                Return _UndoCount
            End Get
        End Property

        Private _RedoCount As Integer
        Public ReadOnly Property RedoCount() As Integer
            Get
                Return _RedoCount
            End Get
        End Property

    End Class

End Class
