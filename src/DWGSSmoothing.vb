''' <summary>
''' Holds a named smoothing preset of eight per-octave settings, each a sample count and a harmonic
''' count. The shared All list holds the three built-in presets, and Default returns the second of
''' them. Settings for octaves 0 to 7 are read through the default indexer.
''' </summary>
Public Class DWGSSmoothing
    Public Class OctaveSettings
        Public Sub New(Name As String)
            _Name = Name
        End Sub
        Public Sub New(Name As String, SampleCount As Integer, Harmonics As Integer)
            _Name = Name
            Me.SampleCount = SampleCount
            Me.Harmonics = Harmonics
        End Sub
        Private _Name As String
        Public ReadOnly Property Name As String
            Get
                Return _Name
            End Get
        End Property
        Public Property SampleCount As Integer = 2048
        Public Property Harmonics As Integer = 0
    End Class

    ''' <summary>
    ''' Both constructors fill indices 0 to 7, and the indexer returns Nothing for any other index.
    ''' </summary>
    Private ReadOnly mOctaveSettings(8) As OctaveSettings
    ''' <summary>
    ''' Each preset lists octaves 1 to 8; in the last one every harmonic count is zero.
    ''' </summary>
    Public Shared ReadOnly All As New TypedCollection(Of DWGSSmoothing) From {
      {New DWGSSmoothing("DWGS-Default (heavy)", {2048, 2048, 1024, 1024, 512, 512, 512, 512}, {320, 160, 80, 40, 20, 10, 5, 2})},
      {New DWGSSmoothing("Medium", {2048, 2048, 1024, 1024, 512, 512, 512, 512}, {640, 320, 160, 80, 40, 20, 10, 5})},
      {New DWGSSmoothing("None", {2048, 2048, 1024, 1024, 512, 512, 512, 512}, {640 * 0, 320 * 0, 160 * 0, 80 * 0, 40 * 0, 20 * 0, 10 * 0, 5 * 0})}
    }

    Public Shared ReadOnly Property [Default] As DWGSSmoothing
        Get
            Return All(1)
        End Get
    End Property

    ''' <summary>
    ''' Every octave keeps the OctaveSettings defaults of 2048 samples and 0 harmonics.
    ''' </summary>
    Public Sub New(Name As String)
        _Name = Name
        For iOctave As Integer = 0 To 7
            mOctaveSettings(iOctave) = New OctaveSettings("Octave " & (iOctave + 1).ToString)
        Next
    End Sub

    ''' <summary>
    ''' Both arrays need at least eight entries; shorter ones throw IndexOutOfRangeException.
    ''' </summary>
    Public Sub New(Name As String, SampleCount() As Integer, Harmonics() As Integer)
        _Name = Name
        For iOctave As Integer = 0 To 7
            mOctaveSettings(iOctave) = New OctaveSettings("Octave " & (iOctave + 1).ToString, SampleCount(iOctave), Harmonics(iOctave))
        Next
    End Sub

    Private _Name As String = ""
    Public ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property

    Default Public ReadOnly Property Octave(Index As Integer) As OctaveSettings
        Get
            Return If(Index >= 0 And Index <= 7, mOctaveSettings(Index), Nothing)
        End Get
    End Property

End Class
