''' <summary>
''' Pairs a name with the sample array left by an edit; WaveEditHistory stores these and hands
''' Result back to the wave on undo or redo.
''' </summary>
Public Class WaveEditAction
    Public Sub New(ByVal Name As String, ByVal Result As Single())
        Me._Name = Name
        Me._Result = Result
    End Sub

    Private _Name As String
    Public ReadOnly Property Name() As String
        Get
            Return _Name
        End Get
    End Property

    Private _Result As Single()
    Public ReadOnly Property Result() As Single()
        Get
            Return _Result
        End Get
    End Property

End Class
