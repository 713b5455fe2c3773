''' <summary>
''' Contract for a tooltip-aware control holding a primary Wave and a SecondaryWave, with
''' CanHaveSecondaryWave, CanEdit and CanDisplay letting callers check support first. WaveChanged
''' passes the control itself and arguments pairing a change kind (primary modified, changed or
''' saved, or secondary changed) with the new wave.
''' </summary>
Public Interface IWaveEditControl
Inherits ToolTipForm.IGlobalToolTipControl

	Class WaveChangeEventArgs : Inherits System.EventArgs
		Enum ChangeType
			PrimaryWaveModified
			PrimaryWaveChanged
			PrimaryWaveSaved
			SecondaryWaveChanged
		End Enum
		Private meChange As ChangeType
		Private moNewWave As WaveAbstract
		Sub New(ByVal Change As ChangeType, ByVal NewWave As WaveAbstract)
			meChange = Change
			moNewWave = NewWave
		End Sub
		ReadOnly Property NewWave As WaveAbstract
			Get
				Return moNewWave
			End Get
		End Property
		ReadOnly Property Change As ChangeType
			Get
				Return meChange
			End Get
		End Property
	End Class

	Event WaveChanged(ByVal sender As IWaveEditControl, ByVal e As WaveChangeEventArgs)

	Property Wave As WaveAbstract
	Property SecondaryWave As WaveAbstract
	ReadOnly Property CanHaveSecondaryWave As Boolean

	Function CanEdit(ByVal Wave As WaveAbstract) As Boolean
	Function CanDisplay(ByVal Wave As WaveAbstract) As Boolean

End Interface
