''' <summary>
''' Lets the user edit a WaveTransform by choosing a source wave from a categorised library list and
''' setting repetitions, length, amplification, phase, symmetry, repeat, center and DC offset.
''' Setting Wave copies the transform's values into the controls. Each control's change handler
''' writes its value back to the wave only when it differs from the stored value, then raises
''' WaveChanged with PrimaryWaveModified. Because the setter stores the wave before filling the
''' controls, the change events it triggers find matching values and raise nothing. The edited wave
''' and the extra LockedItem are kept in the list's locked items.
''' </summary>
Public Class WaveTransformEdit
	Implements IWaveEditControl

	''' <summary>
	''' The transform being edited, or Nothing after a non-WaveTransform was assigned; every change
	''' handler checks it first, so the controls then edit nothing.
	''' </summary>
	Private moWave As WaveTransform
	''' <summary>
	''' An extra wave kept locked in wlSource alongside the edited one; the Wave setter re-adds it
	''' whenever it rebuilds the locked list.
	''' </summary>
	Private moLockedItem As WaveAbstract

	Public Sub New()

		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		For Each LibraryCategory As LibraryCategory In Library.GetLib()
			' Fills the source list once with every library category returned by Library.GetLib,
			' so the choices are fixed at construction.
			wlSource.Groups.Add(LibraryCategory)
		Next
	End Sub

	''' <summary>
	''' Re-runs the layout on resize, on handle creation and on font change, so control widths
	''' follow the current font and width.
	''' </summary>
	Private Sub _SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged, Me.HandleCreated, Me.FontChanged
		' Inputs in the first column are placed relative to whichever of these five labels is
		' widest, so they line up in one column.
		Dim wideControl As Control = WaveEditMetrics.GetWidestControl(lblSource, lblRepetitions, lblLength, lblAmplification, lblPhase)
		WaveEditMetrics.ArrangeControl(lblSource, WaveEditMetrics.AdjustWidthType.None)
		WaveEditMetrics.ArrangeControl(wlSource, wideControl, WaveEditMetrics.AdjustWidthType.Width100)
		WaveEditMetrics.ArrangeControl(lblRepetitions, WaveEditMetrics.AdjustWidthType.None)
		WaveEditMetrics.ArrangeControl(nsRepetitions, wideControl, WaveEditMetrics.AdjustWidthType.Width50)
		WaveEditMetrics.ArrangeControl(lblLength, WaveEditMetrics.AdjustWidthType.None)
		WaveEditMetrics.ArrangeControl(nsLength, wideControl, WaveEditMetrics.AdjustWidthType.Width50)
		WaveEditMetrics.ArrangeControl(lblAmplification, WaveEditMetrics.AdjustWidthType.None)
		WaveEditMetrics.ArrangeControl(nsAmplification, wideControl, WaveEditMetrics.AdjustWidthType.Width50)
		WaveEditMetrics.ArrangeControl(lblPhase, WaveEditMetrics.AdjustWidthType.None)
		WaveEditMetrics.ArrangeControl(nsPhase, wideControl, WaveEditMetrics.AdjustWidthType.Width50)
		' The second group aligns nsCenter and nsDCOffset against the wider of its own two labels,
		' independent of the first column.
		wideControl = WaveEditMetrics.GetWidestControl(lblCenter, lblDCOffset)
		WaveEditMetrics.ArrangeControl(nbSymmetric, nsLength, WaveEditMetrics.AdjustWidthType.Width75)
		WaveEditMetrics.ArrangeControl(nbRepeat, nbSymmetric, WaveEditMetrics.AdjustWidthType.Width100)
		WaveEditMetrics.ArrangeControl(lblCenter, nsRepetitions, True, WaveEditMetrics.AdjustWidthType.None)
		WaveEditMetrics.ArrangeControl(lblDCOffset, nsRepetitions, True, WaveEditMetrics.AdjustWidthType.None)
		WaveEditMetrics.ArrangeControl(nsCenter, wideControl, WaveEditMetrics.AdjustWidthType.Width100)
		WaveEditMetrics.ArrangeControl(nsDCOffset, wideControl, WaveEditMetrics.AdjustWidthType.Width100)
		' The control's height ends at the bottom of nsDCOffset, so that control must stay the
		' lowest one in the layout.
		WaveEditMetrics.AdjustHeight(Me, nsDCOffset.Top + nsDCOffset.Height)
	End Sub

	Public Event WaveChanged As IWaveEditControl.WaveChangedEventHandler Implements IWaveEditControl.WaveChanged

	Public Property LockedItem As WaveAbstract
		Get
			Return moLockedItem
		End Get
		Set(value As WaveAbstract)
			' The previous locked item is removed before the new one is stored, so only the
			' current value stays locked in the list.
			wlSource.LockedItems.Remove(moLockedItem)
			moLockedItem = value
			wlSource.LockedItems.Add(moLockedItem)
		End Set
	End Property

	Public Function CanDisplay(Wave As WaveAbstract) As Boolean Implements IWaveEditControl.CanDisplay
		' TypeOf on Nothing gives False, so a missing wave is reported as not displayable.
		Return TypeOf (Wave) Is WaveTransform
	End Function

	Public Function CanEdit(Wave As WaveAbstract) As Boolean Implements IWaveEditControl.CanEdit
		Return TypeOf (Wave) Is WaveTransform
	End Function

	''' <summary>
	''' This editor has no secondary wave; SecondaryWave always returns Nothing and ignores
	''' assignments.
	''' </summary>
	Public ReadOnly Property CanHaveSecondaryWave As Boolean Implements IWaveEditControl.CanHaveSecondaryWave
		Get
			Return False
		End Get
	End Property

	Public Property SecondaryWave As WaveAbstract Implements IWaveEditControl.SecondaryWave
		Get
			Return Nothing
		End Get
		Set(value As WaveAbstract)
			'Nop
		End Set
	End Property

	Public Property Wave As WaveAbstract Implements IWaveEditControl.Wave
		Get
			Return moWave
		End Get
		Set(value As WaveAbstract)
			' Any other value, Nothing included, clears moWave but leaves the controls showing the
			' previous transform's values.
			If TypeOf (value) Is WaveTransform Then
				' Stored before the controls are filled so the change handlers fired by the
				' assignments below compare equal and raise no WaveChanged.
				moWave = DirectCast(value, WaveTransform)
				wlSource.SelectedItem = moWave.SourceWave
				nsRepetitions.Value = moWave.Repetitions
				nsLength.Value = moWave.Length
				nsAmplification.Value = moWave.Amplification
				nsPhase.Value = moWave.Phase
				nbSymmetric.Checked = moWave.Symmetric
				nbRepeat.Checked = moWave.Repeat
				nsCenter.Value = moWave.Center
				nsDCOffset.Value = moWave.DCOffset

			Else
				moWave = Nothing
			End If
			' The locked list is rebuilt from scratch with the edited wave (possibly Nothing) and
			' the LockedItem.
			wlSource.LockedItems.Clear()
			wlSource.LockedItems.Add(moWave)
			wlSource.LockedItems.Add(moLockedItem)
		End Set
	End Property

	Private Sub nbRepeat_CheckedChanged(sender As Object, e As EventArgs) Handles nbRepeat.CheckedChanged
		' Same guard as every handler: skip when no wave is loaded or when the control already
		' matches the wave, which prevents echo events while loading.
		If moWave IsNot Nothing AndAlso Not nbRepeat.Checked = moWave.Repeat Then
			moWave.Repeat = nbRepeat.Checked
			RaiseEvent WaveChanged(Me, New IWaveEditControl.WaveChangeEventArgs(IWaveEditControl.WaveChangeEventArgs.ChangeType.PrimaryWaveModified, moWave))
		End If
	End Sub

	Private Sub nbSymmetric_CheckedChanged(sender As Object, e As EventArgs) Handles nbSymmetric.CheckedChanged
		If moWave IsNot Nothing AndAlso Not nbSymmetric.Checked = moWave.Symmetric Then
			moWave.Symmetric = nbSymmetric.Checked
			RaiseEvent WaveChanged(Me, New IWaveEditControl.WaveChangeEventArgs(IWaveEditControl.WaveChangeEventArgs.ChangeType.PrimaryWaveModified, moWave))
		End If
	End Sub

	Private Sub nsAmplification_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles nsAmplification.MouseDoubleClick
		' Double-click resets the field to its default; the resulting ValueChanged does the write.
		' For example, with Amplification 0.4, the first double-click sets 1 and raises one event,
		' and a second double-click raises none because the values already match.
		nsAmplification.Value = 1
	End Sub

	Private Sub nsAmplification_ValueChanged(sender As Object, e As EventArgs) Handles nsAmplification.ValueChanged
		If moWave IsNot Nothing AndAlso Not nsAmplification.Value = moWave.Amplification Then
			' The control value is narrowed to Single to fit the wave's property.
			moWave.Amplification = CSng(nsAmplification.Value)
			RaiseEvent WaveChanged(Me, New IWaveEditControl.WaveChangeEventArgs(IWaveEditControl.WaveChangeEventArgs.ChangeType.PrimaryWaveModified, moWave))
		End If
	End Sub

	Private Sub nsCenter_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles nsCenter.MouseDoubleClick
		' The center resets to 0.5. Phase and DC offset reset to 0, and length and repetitions
		' reset to 1.
		nsCenter.Value = 0.5
	End Sub

	Private Sub nsCenter_ValueChanged(sender As Object, e As EventArgs) Handles nsCenter.ValueChanged
		If moWave IsNot Nothing AndAlso Not nsCenter.Value = moWave.Center Then
			moWave.Center = CSng(nsCenter.Value)
			RaiseEvent WaveChanged(Me, New IWaveEditControl.WaveChangeEventArgs(IWaveEditControl.WaveChangeEventArgs.ChangeType.PrimaryWaveModified, moWave))
		End If
	End Sub

	Private Sub nsDCOffset_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles nsDCOffset.MouseDoubleClick
		nsDCOffset.Value = 0
	End Sub

	Private Sub nsDCOffset_ValueChanged(sender As Object, e As EventArgs) Handles nsDCOffset.ValueChanged
		If moWave IsNot Nothing AndAlso Not nsDCOffset.Value = moWave.DCOffset Then
			moWave.DCOffset = CSng(nsDCOffset.Value)
			RaiseEvent WaveChanged(Me, New IWaveEditControl.WaveChangeEventArgs(IWaveEditControl.WaveChangeEventArgs.ChangeType.PrimaryWaveModified, moWave))
		End If
	End Sub

	Private Sub nsLength_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles nsLength.MouseDoubleClick
		nsLength.Value = 1
	End Sub

	Private Sub nsLength_ValueChanged(sender As Object, e As EventArgs) Handles nsLength.ValueChanged
		If moWave IsNot Nothing AndAlso Not nsLength.Value = moWave.Length Then
			moWave.Length = CSng(nsLength.Value)
			RaiseEvent WaveChanged(Me, New IWaveEditControl.WaveChangeEventArgs(IWaveEditControl.WaveChangeEventArgs.ChangeType.PrimaryWaveModified, moWave))
		End If
	End Sub

	Private Sub nsPhase_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles nsPhase.MouseDoubleClick
		nsPhase.Value = 0
	End Sub

	Private Sub nsPhase_ValueChanged(sender As Object, e As EventArgs) Handles nsPhase.ValueChanged
		If moWave IsNot Nothing AndAlso Not nsPhase.Value = moWave.Phase Then
			moWave.Phase = CSng(nsPhase.Value)
			RaiseEvent WaveChanged(Me, New IWaveEditControl.WaveChangeEventArgs(IWaveEditControl.WaveChangeEventArgs.ChangeType.PrimaryWaveModified, moWave))
		End If
	End Sub

	Private Sub nsRepetitions_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles nsRepetitions.MouseDoubleClick
		nsRepetitions.Value = 1
	End Sub

	Private Sub nsRepetitions_ValueChanged(sender As Object, e As EventArgs) Handles nsRepetitions.ValueChanged
		If moWave IsNot Nothing AndAlso Not nsRepetitions.Value = moWave.Repetitions Then
			' CInt rounds any fractional control value to the nearest integer, ties to even, so
			' 2.5 becomes 2.
			moWave.Repetitions = CInt(nsRepetitions.Value)
			RaiseEvent WaveChanged(Me, New IWaveEditControl.WaveChangeEventArgs(IWaveEditControl.WaveChangeEventArgs.ChangeType.PrimaryWaveModified, moWave))
		End If
	End Sub

	Private Sub wlSource_SelectedIndexChanged(sender As Object, e As NiceListBox.ItemEventArgs) Handles wlSource.SelectedIndexChanged
		' Equals is used so that reselecting the same source wave does not rewrite the wave or
		' raise an event.
		If moWave IsNot Nothing AndAlso Not e.Item.Equals(moWave.SourceWave) Then
			' The selected list item is cast to WaveAbstract and becomes the new source of the
			' transform.
			moWave.SourceWave = DirectCast(e.Item, WaveAbstract)
			RaiseEvent WaveChanged(Me, New IWaveEditControl.WaveChangeEventArgs(IWaveEditControl.WaveChangeEventArgs.ChangeType.PrimaryWaveModified, moWave))
		End If
	End Sub
End Class
