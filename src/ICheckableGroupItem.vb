''' <summary>
''' A group item that also carries a settable checked state.
''' </summary>
Public Interface ICheckableGroupItem : Inherits IGroupItem

	Property Checked As Boolean

End Interface
