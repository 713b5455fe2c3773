''' <summary>
''' Wraps a source wave as a DWGS element and derives eight octave waves from it. The source samples
''' go once through FFTHelper.NAudioFFT, and each of the eight WaveSample objects is built from that
''' one result with the base class's Smoothing value for its octave. The octave set is cached in
''' mcOctaveData. Waves or SmoothingTypeChange builds it on first use, a Source change drops it, and
''' a smoothing change refreshes it in place. GetBytes packs the octaves' 8-bit samples end to end,
''' and the IGroupItem members take identity and icon from the source.
''' </summary>
Public Class DWGSWaveForm
    Inherits DWGSElementAbstract
    Implements IGroupItem

    'Private class member'
    Private msName As String
    Private moSource As WaveAbstract
    Private mcOctaveData As CollectionWave

    'Events'
    Public Event ItemChanged As IGroupItem.ItemChangedEventHandler Implements IGroupItem.ItemChanged

    'Constructors'
    Public Sub New(ByVal Name As String, ByVal Source As WaveAbstract, ByVal Parent As DWGSElementAbstract)
        MyBase.new(Parent)
        msName = Name
        moSource = Source
    End Sub
    Public Sub New(ByVal Source As WaveAbstract, ByVal Parent As DWGSElementAbstract)
        MyBase.new(Parent)
        moSource = Source
    End Sub

    'Properties'
    Public ReadOnly Property GUID() As Guid Implements IGroupItem.GUID
        Get
            Return moSource.GUID
        End Get
    End Property
    Public Property Source() As WaveAbstract
        Get
            Return moSource
        End Get
        Set(ByVal Value As WaveAbstract)
            moSource = Value
            ' Dropping the cache makes the next Waves read rebuild the octaves from the new
            ' source. The name is copied from that source, replacing any custom one.
            mcOctaveData = Nothing
            msName = moSource.Name
            RaiseEvent ItemChanged(Me, EventArgs.Empty)
        End Set
    End Property
    Public Property Name() As String Implements IGroupItem.Name
        Get
            ' A name from the first constructor or the setter takes precedence. While it is
            ' Nothing, as after the second constructor, the source's current name shows through.
            If msName Is Nothing Then Return moSource.Name Else Return msName
        End Get
        Set(ByVal Value As String)
            msName = Value
            RaiseEvent ItemChanged(Me, EventArgs.Empty)
        End Set
    End Property
    Public ReadOnly Property FriendlyTypeName() As String Implements IGroupItem.FriendlyTypeName
        Get
            Return "DWGS Waveform"
        End Get
    End Property
    Public ReadOnly Property CanSetName As Boolean Implements IGroupItem.CanSetName
        Get
            Return True
        End Get
    End Property

    'Methods'
    Default Public ReadOnly Property OctaveWaveData(ByVal Index As Integer) As WaveAbstract
        Get
            ' Valid octaves are 0 to 7, and the collection is addressed here from 1, so octave 0
            ' is Waves(1). An index out of range gives Nothing rather than an exception.
            If Index < 0 Or Index >= 8 Then Return Nothing
            Return Waves(Index + 1)
        End Get
    End Property
    Public ReadOnly Property Waves As CollectionWave
        Get
            If mcOctaveData Is Nothing Then
                ' FFT and populate the octave data: 
                Dim iOctave As Integer

                mcOctaveData = New CollectionWave("DWGS Octave Data")
                Dim cData = FFTHelper.NAudioFFT(Source.Samples)
                For iOctave = 0 To 7
                    mcOctaveData.Add(New WaveSample(cData, Smoothing(iOctave)))
                Next
            End If
            Return mcOctaveData
        End Get
    End Property
    Public Function GetBytes() As Byte()
        ' The result is always 8192 bytes, filled wave after wave. Eight octaves of 1024 samples
        ' fill it exactly, and smaller ones leave zeros at the end. If the sizes add up to more
        ' than 8192, Array.Copy throws.
        Dim bResult(8191) As Byte, iCounter As Integer = 0
        For Each wave As WaveAbstract In Waves
            Array.Copy(wave.Samples8bit, 0, bResult, iCounter, wave.Size)
            iCounter += wave.Size
        Next
        Return bResult
    End Function
    Public Function GetIcon(Width%, Height%, ForeGroundBrush As System.Drawing.Brush) As System.Drawing.Bitmap Implements IGroupItem.GetIcon
        Return moSource.GetIcon(Width, Height, ForeGroundBrush)
    End Function
    Protected Overrides Sub SmoothingTypeChange()
        MyBase.SmoothingTypeChange()
        If mcOctaveData Is Nothing Then
            ' No octave data available, calculate for first time: 
            Dim iOctave As Integer

            mcOctaveData = New CollectionWave("DWGS Octave Data")
            Dim cData = FFTHelper.NAudioFFT(Source.Samples)
            For iOctave = 0 To 7
                mcOctaveData.Add(New WaveSample(cData, Smoothing(iOctave)))
            Next
        Else
            ' Octave data exists, update with new smoothing: 
            Dim iOctave As Integer
            Dim octWave As WaveSample
            Dim cData = FFTHelper.NAudioFFT(Source.Samples)

            For iOctave = 0 To 7
                octWave = New WaveSample(cData, Smoothing(iOctave))
                ' The existing WaveSample objects stay in the collection and only their samples
                ' are replaced, so octave waves taken earlier from Waves or the indexer see the
                ' new smoothing.
                CType(mcOctaveData(iOctave + 1), WaveSample).SetSource(octWave.Samples)
            Next
        End If
    End Sub 'SmoothingTypeChange
End Class
