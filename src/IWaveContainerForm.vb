''' <summary>
''' Contract for a form exposing an active wave and an ActiveWaveChanged event. The event arguments
''' carry the wave and a suggested octave, which the one-argument constructor sets to -1 so a caller
''' can tell no octave was given.
''' </summary>
Public Interface IWaveContainerForm

	Class ActiveWaveChangedEventArgs : Inherits System.EventArgs
		Private moWave As WaveAbstract
		Private miSuggestedOctave As Integer
		Sub New(ByVal ActiveWave As WaveAbstract)
			moWave = ActiveWave
			miSuggestedOctave = -1
		End Sub
		Sub New(ByVal ActiveWave As WaveAbstract, ByVal SuggestedOctave As Integer)
			moWave = ActiveWave
			miSuggestedOctave = SuggestedOctave
		End Sub
		ReadOnly Property ActiveWave As WaveAbstract
			Get
				Return moWave
			End Get
		End Property
		ReadOnly Property SuggestedOctave As Integer
			Get
				Return miSuggestedOctave
			End Get
		End Property
	End Class

	ReadOnly Property ActiveWave As WaveAbstract
	Event ActiveWaveChanged(ByVal sender As Object, ByVal e As ActiveWaveChangedEventArgs)

End Interface
