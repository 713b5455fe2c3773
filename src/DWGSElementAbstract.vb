''' <summary>
''' Lets elements form a parent chain in which smoothing is inherited: an element uses its own
''' smoothing if set, else its parent's, else DWGSSmoothing.Default. Each element subscribes to its
''' parent's change event. One without its own smoothing re-raises the event and calls
''' SmoothingTypeChange, so a change travels down to every inheriting descendant. Subclasses
''' override SmoothingTypeChange to react.
''' </summary>
Public Class DWGSElementAbstract
    Private Event SmoothingTypeChanged(sender As Object, e As EventArgs)

    Protected Sub New(Parent As DWGSElementAbstract)
        mParent = Parent
        AttachHandler(mParent)
    End Sub

    Private mParent As DWGSElementAbstract
    Public Property Parent As DWGSElementAbstract
        Get
            Return mParent
        End Get
        Set(value As DWGSElementAbstract)
            ' A new parent is accepted only when there is none yet or the value is Nothing, so
            ' moving an element means clearing Parent first. The inherited smoothing may then
            ' differ, so inheriting elements are notified.
            If mParent Is Nothing Or value Is Nothing Then
                DetachHandler(mParent)
                mParent = value
                AttachHandler(mParent)
                If mSmoothing Is Nothing Then
                    RaiseEvent SmoothingTypeChanged(Me, EventArgs.Empty)
                    SmoothingTypeChange()
                End If
            End If
        End Set
    End Property

    Private mSmoothing As DWGSSmoothing
    Public Property Smoothing As DWGSSmoothing
        Get
            If mSmoothing IsNot Nothing Then
                Return mSmoothing
            ElseIf Parent IsNot Nothing Then
                Return Parent.Smoothing
            Else
                Return DWGSSmoothing.Default
            End If
        End Get
        Set(value As DWGSSmoothing)
            ' Setting Nothing makes the element inherit again.
            If mSmoothing IsNot value Then
                mSmoothing = value
                RaiseEvent SmoothingTypeChanged(Me, EventArgs.Empty)
                SmoothingTypeChange()
            End If
        End Set
    End Property

    Public ReadOnly Property SmoothingOriginal As DWGSSmoothing
        Get
            Return mSmoothing
        End Get
    End Property

    Private Sub OnSmoothingTypeChanged(sender As Object, e As EventArgs)
        If mSmoothing Is Nothing Then
            RaiseEvent SmoothingTypeChanged(Me, EventArgs.Empty)
            SmoothingTypeChange()
        End If
    End Sub

    Private Sub AttachHandler(Parent As DWGSElementAbstract)
        If Parent Is Nothing Then Return
        AddHandler Parent.SmoothingTypeChanged, AddressOf OnSmoothingTypeChanged
    End Sub

    Private Sub DetachHandler(Parent As DWGSElementAbstract)
        If Parent Is Nothing Then Return
        RemoveHandler Parent.SmoothingTypeChanged, AddressOf OnSmoothingTypeChanged
    End Sub

    Protected Overridable Sub SmoothingTypeChange()
    End Sub

End Class
