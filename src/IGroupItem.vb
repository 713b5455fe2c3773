' Contract for named items with a GUID, a friendly type name and an ItemChanged event, which draw
' their own bitmap icons.
Imports System.Drawing

Public Interface IGroupItem


	Event ItemChanged(ByVal sender As IGroupItem, ByVal e As EventArgs)

	Property Name As String
	ReadOnly Property CanSetName As Boolean


	ReadOnly Property GUID As System.Guid

	ReadOnly Property FriendlyTypeName As String

	Function GetIcon(ByVal Width As Integer, ByVal Height As Integer, ByVal Brush As Brush) As Bitmap
End Interface
