''' <summary>
''' A user control that edits a WaveSum by listing its parts in a group list and editing the
''' selected part in an embedded transform editor. Setting Wave loads the sum's item collection as
''' the list's only group and resets the view to the parts list. Selecting a part makes it both the
''' embedded editor's wave and the secondary wave, then raises WaveChanged. Two toggle buttons
''' switch between the list and the editor, which share one rectangle. Context-menu and drag-drop
''' handlers add or remove parts through the WaveSum itself.
''' </summary>
Public Class WaveSumEdit
	Inherits System.Windows.Forms.UserControl
	Implements IWaveEditControl

	Public Event WaveChanged As IWaveEditControl.WaveChangedEventHandler Implements JALVANO.IWaveEditControl.WaveChanged

	Private WithEvents moWave As WaveSum
	''' <summary>
	''' Holds the part shown in the embedded editor; it is only ever a WaveTransform or Nothing.
	''' </summary>
	Private WithEvents moSecondary As WaveTransform
	Public Function CanDisplay(ByVal Wave As WaveAbstract) As Boolean Implements IWaveEditControl.CanDisplay
		Return TypeOf Wave Is WaveSum
	End Function
	Public Function CanEdit(ByVal Wave As WaveAbstract) As Boolean Implements IWaveEditControl.CanEdit
		Return TypeOf Wave Is WaveSum
	End Function
	Public ReadOnly Property CanHaveSecondaryWave() As Boolean Implements IWaveEditControl.CanHaveSecondaryWave
		Get
			Return True
		End Get
	End Property
	Public Property SecondaryWave() As WaveAbstract Implements IWaveEditControl.SecondaryWave
		Get
			Return moSecondary
		End Get
		Set(ByVal value As WaveAbstract)
			' Any value that is not a WaveTransform, including Nothing, clears the secondary wave;
			' an equal value is left in place.
			If TypeOf value Is WaveTransform Then
				If value.Equals(moSecondary) = False Then
					moSecondary = value
				End If
			Else
				moSecondary = Nothing
			End If
		End Set
	End Property
	Public Property Wave() As WaveAbstract Implements IWaveEditControl.Wave
		Get
			Return moWave
		End Get
		Set(ByVal value As WaveAbstract)
			' Groups are cleared first, so a value that is not a WaveSum leaves the list empty.
			glParts.Groups.Clear()
			If TypeOf value Is WaveSum Then
				moWave = value
				glParts.Groups.Add(moWave.Items)
			Else
				moWave = Nothing
			End If
			' Every load returns to the parts view, with Properties disabled until a part is
			' selected.
			nbParts.Checked = True
			nbProperties.Checked = False
			nbProperties.Enabled = False
			glParts.Visible = True
			Me.WaveTransformEdit.Visible = False
			Me.WaveTransformEdit.LockedItem = moWave
		End Set
	End Property
	Private Sub nbparts_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles nbParts.CheckedChanged
		' The list and the editor share the same bounds, so exactly one of them is shown at a
		' time.
		If nbParts.Checked = True Then
			glParts.Visible = True
			Me.WaveTransformEdit.Visible = False
		Else
			Me.WaveTransformEdit.Visible = True
			glParts.Visible = False
		End If
	End Sub
	Private Sub glParts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles glParts.DoubleClick
		If glParts.SelectedItem IsNot Nothing Then
			nbProperties.Checked = True
		End If
	End Sub
	Private Sub WaveSumEdit_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged, Me.FontChanged, Me.HandleCreated
		' The editor sits 3 pixels below the toggle buttons, and the list copies its location and
		' size so the views can swap in place.
		Me.WaveTransformEdit.Top = nbParts.Height + 3
		Me.WaveTransformEdit.Left = 0
		Me.WaveTransformEdit.Width = Me.ClientRectangle.Width
		glParts.Location = Me.WaveTransformEdit.Location
		glParts.Size = Me.WaveTransformEdit.Size
		WaveEditMetrics.AdjustHeight(Me, Me.WaveTransformEdit.Top + Me.WaveTransformEdit.Height)
	End Sub
	Public Sub New()
		MyBase.New()
		InitializeComponent()
		' Running the Wave setter with Nothing puts the freshly built control into its empty
		' parts-list state.
		Me.Wave = Nothing

	End Sub
	Private Sub cmsParts_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsParts.Opening
		Dim loItem As IGroupItem = glParts.ContextMenuItem
		' A right-click on the group header, which is the sum's own item collection, counts as no
		' item, so Edit and Remove stay disabled.
		If loItem IsNot Nothing AndAlso loItem.GUID = moWave.Items.GUID Then
			loItem = Nothing
		End If
		If e.Cancel = False Then
			If loItem Is Nothing Then
				mnuEdit.Enabled = False
				mnuEdit.Text = "Edit Part"
				mnuRemove.Enabled = False
				mnuRemove.Text = "Remove Part"
			Else
				mnuEdit.Enabled = True
				mnuEdit.Text = "Edit " & Chr(34) & loItem.Name & Chr(34)
				' Remove is enabled only while the sum has more than one part, so the menu cannot
				' remove the last one.
				mnuRemove.Enabled = (moWave.Items.Count > 1)
				mnuRemove.Text = "Remove " & Chr(34) & loItem.Name & Chr(34)
			End If
		End If
	End Sub
	Private Sub mnuAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAdd.Click
		Dim loTransform As New WaveTransform
		moWave.Add(loTransform)
		glParts.SelectedItem = loTransform
		' If the list did not take the new transform as its selection, the selection is cleared
		' and the view stays on the list.
		If glParts.SelectedItem IsNot Nothing Then
			nbProperties.Checked = True
		Else
			glParts.SelectedIndex = -1
		End If
	End Sub
	Private Sub mnuRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRemove.Click
		If glParts.ContextMenuItem IsNot Nothing Then
			moWave.Remove(glParts.ContextMenuItem)
		End If
	End Sub
	Private Sub mnuEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit.Click
		If glParts.ContextMenuItem IsNot Nothing Then
			glParts.SelectedItem = glParts.ContextMenuItem
			nbProperties.Checked = True
		Else
			glParts.SelectedIndex = -1
		End If
	End Sub
	Private Sub glParts_SelectedIndexChanged(ByVal sender As Object, ByVal e As JALVANO.NiceListBox.ItemEventArgs) Handles glParts.SelectedIndexChanged
		' The event is raised whether or not a part is selected; on an empty selection it carries
		' Nothing as the secondary wave.
		nbProperties.Enabled = (e.Item IsNot Nothing)
		If e.Item Is Nothing Then
			Me.WaveTransformEdit.Wave = Nothing
			moSecondary = Nothing
		Else
			Me.WaveTransformEdit.Wave = e.Item
			moSecondary = e.Item
		End If
		RaiseEvent WaveChanged(Me, New IWaveEditControl.WaveChangeEventArgs(IWaveEditControl.WaveChangeEventArgs.ChangeType.SecondaryWaveChanged, moSecondary))
	End Sub

	Private Sub glParts_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles glParts.DragOver
		Dim loItem As IGroupItem = glParts.GetCompatibleItem(e)
		' Refuses to drop the edited sum onto its own list, which would make the sum contain
		' itself.
		If loItem IsNot Nothing AndAlso loItem.GUID = moWave.GUID Then
			e.Effect = DragDropEffects.None
		End If

	End Sub
	Private Sub glParts_DropItem(ByVal sender As JALVANO.GroupListBox, ByVal e As JALVANO.GroupListBox.DropItemEventArgs) Handles glParts.DropItem
		' The list's own drop handling is cancelled. A dropped wave is instead wrapped in a new
		' WaveTransform and added to the sum.
		e.Cancel = True
		If e.Item.GUID <> moWave.GUID Then
			moWave.Add(New WaveTransform(DirectCast(e.Item, WaveAbstract)))
		End If
	End Sub
	Private Sub glParts_GroupHeaderClick(ByVal sender As JALVANO.GroupListBox, ByVal e As JALVANO.GroupListBox.GroupHeaderClickEventArgs) Handles glParts.GroupHeaderClick
		glParts.SelectedItem = Nothing
	End Sub
End Class
