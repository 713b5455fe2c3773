' Holds a wave whose samples are set directly rather than computed. They can come from float,
' 8-bit, 16-bit or 32-bit integer arrays, a WAV file, an FFT spectrum, or XML. Each SetSource
' overload converts its input to the -1 to 1 range and, when the input length differs from Size,
' resamples it onto Size samples. The mbInitializing flag keeps SetSource from raising NameChanged
' and CalculationComplete while a constructor runs, and each constructor except the parameterless
' one clears the flag at its end. DoCalculation is empty, because the stored samples are the
' result.
Imports System.Xml

Public Class WaveSample
    Inherits WaveAbstract

#Region "Presets"
    ''' <summary>
    ''' A shared preset named "[Empty]" with DEFAULT_SIZE samples, all zero because a new Single
    ''' array starts at 0.
    ''' </summary>
    Public Shared EMPTY As New WaveSample("[Empty]")
#End Region

#Region "Constructors"
    Private Sub New(Name As String)
        MyBase.New()

        OverrideGUID(StringHelper.GUIDFromString(Name))

        msName = Name
        Dim Samples(DEFAULT_SIZE - 1) As Single
        SetSource(Samples)

        mbInitializing = False
    End Sub

    Public Sub New(Wave As WaveAbstract)
        MyBase.New(Wave.Size)

        msName = Wave.Name
        SetSource(Wave.Samples)

        mbInitializing = False
    End Sub

    Public Sub New(xml As XmlNode)
        MyBase.New(xml)

        LoadFromXML(xml)

        mbInitializing = False
    End Sub

    Public Sub New(Source() As NAudio.Dsp.Complex, Smoothing As DWGSSmoothing.OctaveSettings)
        MyBase.New(Smoothing.SampleCount)
        Dim Samples() As Single

        Dim iHarmonics As Integer
        ' Harmonics 0 means SampleCount is used. Otherwise one is added here and another in the
        ' call below, so Harmonics 8 passes 10 to NAudioIFFT.
        If Smoothing.Harmonics = 0 Then iHarmonics = Smoothing.SampleCount Else iHarmonics = Smoothing.Harmonics + 1

        Samples = FFTHelper.NAudioIFFT(Source, iHarmonics + 1, 1, 0)

        msName = Smoothing.Name
        SetSource(Samples)

        mbInitializing = False
    End Sub

    Public Sub New(Name As String, Samples() As Byte, Size As Integer)
        MyBase.New(Size)

        msName = Name

        SetSource(Samples)

        mbInitializing = False
    End Sub

    Public Sub New(Name As String, Samples() As Byte)
        msName = Name

        SetSource(Samples)

        mbInitializing = False
    End Sub

    Public Sub New(Name As String, Samples() As Single, Size As Integer)
        MyBase.New(Size)

        msName = Name

        SetSource(Samples)

        mbInitializing = False
    End Sub

    Public Sub New(Name As String, Samples() As Single)
        msName = Name

        SetSource(Samples)

        mbInitializing = False
    End Sub

    Public Sub New(Name As String, Samples() As UInt16, Size As Integer)
        MyBase.New(Size)

        msName = Name

        SetSource(Samples)

        mbInitializing = False
    End Sub

    Public Sub New(Name As String, Samples() As UInt16)
        msName = Name

        SetSource(Samples)

        mbInitializing = False
    End Sub

    Public Sub New()
        MyBase.New
        ' This constructor sets the flag to True and nothing here clears it, so SetSource calls on
        ' such an instance raise no events.
        mbInitializing = True
    End Sub
#End Region

    Private msName As String = "Untitled"
    Private ReadOnly mbInitializing As Boolean = True

    Public Overrides Property Name As String
        Get
            Return msName
        End Get
        Set(value As String)
            msName = value
            RaiseNameChangedEvent()
        End Set
    End Property

    Public Overrides ReadOnly Property CanSetName As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overloads Sub SetSampleAt(Position As Integer, Sample As Single)
        MyBase.SetSampleAt(Position, Sample)
    End Sub

#Region "SetSource"
    Public Sub SetSource(FilePath As String)
        Dim NewSamples() As Single
        Using reader = New NAudio.Wave.WaveFileReader(FilePath)
            ' SampleCount counts frames, and a frame holds one value per channel.
            ReDim NewSamples(reader.SampleCount * reader.WaveFormat.Channels - 1)
            Dim buffer() As Single, iCount As Integer
            While reader.Position < reader.Length
                buffer = reader.ReadNextSampleFrame()
                ' Frames are copied back to back, so a stereo file yields interleaved left and
                ' right values rather than a mix, and that interleaved array is what gets
                ' resampled to Size.
                Array.Copy(buffer, 0, NewSamples, iCount, buffer.Length)
                iCount += buffer.Length
            End While
        End Using

        ' The file name without its extension becomes the name, so "kick.wav" gives "kick".
        msName = IO.Path.GetFileNameWithoutExtension(FilePath)
        SetSource(NewSamples)

        If Not mbInitializing Then
            RaiseNameChangedEvent()
            RaiseCalculationCompleteEvent()
        End If
    End Sub

    Public Sub SetSource(Samples() As Single)
        If Samples.Length = Size Then
            For iSampleIndex As Integer = 0 To Samples.Length - 1
                SetSampleAt(iSampleIndex, Samples(iSampleIndex))
            Next
        Else
            ' Otherwise the input becomes a temporary wave at its own length, and sample i is read
            ' from it at the fractional position i / Size; with Size 256, sample 64 reads position
            ' 0.25.
            Dim oSourceWave As WaveSample = New WaveSample("temp", Samples, Samples.Length)
            For iSampleIndex As Integer = 0 To Size - 1
                SetSampleAt(iSampleIndex, oSourceWave(CSng(iSampleIndex / Size)))
            Next
        End If

        ' The format label is used only when the name is Nothing; a name that is already set,
        ' including the "Untitled" default, stays.
        If msName Is Nothing Then msName = "Waveform, 32bit FP"

        ' Events go out only after construction has cleared mbInitializing, so listeners never see
        ' a half-built wave.
        If Not mbInitializing Then
            RaiseNameChangedEvent()
            RaiseCalculationCompleteEvent()
        End If
    End Sub

    Public Sub SetSource(Samples() As Byte)
        If Samples.Length = Size Then
            For iSampleIndex As Integer = 0 To Samples.Length - 1
                ' Byte 0 maps to -1 and 255 maps to 1, so 128 gives about 0.0039 rather than exact
                ' silence.
                SetSampleAt(iSampleIndex, Converter.AsFloat(Samples(iSampleIndex)))
            Next
        Else
            Dim oSourceWave As WaveSample = New WaveSample("temp", Samples, Samples.Length)
            For iSampleIndex As Integer = 0 To Size - 1
                SetSampleAt(iSampleIndex, oSourceWave(CSng(iSampleIndex / Size)))
            Next
        End If

        If msName Is Nothing Then msName = "Waveform, 8bit"

        If Not mbInitializing Then
            RaiseNameChangedEvent()
            RaiseCalculationCompleteEvent()
        End If
    End Sub

    Public Sub SetSource(Samples() As Integer)
        ' nSampleScale is the number of output samples per input sample. Each output interpolates
        ' linearly between two neighbouring inputs, wrapping from the last input back to the
        ' first.
        Dim nSampleScale As Single = Size / Samples.Length

        For iSampleIndex = 0 To Size - 1
            Dim iLowerArrayIndex As Integer = Int(iSampleIndex / nSampleScale)
            Dim iUpperArrayIndex As Integer

            ' Dividing by Integer.MaxValue maps a full-scale positive input to 1.
            Dim nLowerSample As Single = Samples(iLowerArrayIndex) / Integer.MaxValue
            Dim nHigherSample As Single

            If iLowerArrayIndex = Samples.Length - 1 Then
                nHigherSample = Samples(0) / Integer.MaxValue
            Else
                iUpperArrayIndex = iLowerArrayIndex + 1
                nHigherSample = Samples(iUpperArrayIndex) / Integer.MaxValue
            End If

            ' With Size 256 and 128 inputs the scale is 2: output 2 equals input 1, and output 3
            ' is the mean of inputs 1 and 2.
            Dim nScaledLowSample As Single = nLowerSample * (nSampleScale - (iSampleIndex Mod nSampleScale))
            Dim nScaledHighSample As Single = nHigherSample * (iSampleIndex Mod nSampleScale)

            SetSampleAt(iSampleIndex, (nScaledLowSample + nScaledHighSample) / nSampleScale)
        Next

        ' Unlike the other overloads, this one always replaces the name.
        msName = "Waveform, 32bit"

        If Not mbInitializing Then
            RaiseNameChangedEvent()
            RaiseCalculationCompleteEvent()
        End If
    End Sub

    Public Sub SetSource(Samples() As UInt16)
        If Samples.Length = Size Then
            For iSampleIndex As Integer = 0 To Samples.Length - 1
                ' Value 0 maps to -1 and 65535 maps to 1.
                SetSampleAt(iSampleIndex, Converter.AsFloat(Samples(iSampleIndex)))
            Next
        Else
            Dim oSourceWave As WaveSample = New WaveSample("temp", Samples, Samples.Length)
            For iSampleIndex As Integer = 0 To Size - 1
                SetSampleAt(iSampleIndex, oSourceWave(CSng(iSampleIndex / Size)))
            Next
        End If

        If msName Is Nothing Then msName = "Waveform, 16bit"

        If Not mbInitializing Then
            RaiseNameChangedEvent()
            RaiseCalculationCompleteEvent()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Nothing to compute: the samples change only through SetSource, SetSampleAt and LoadFromXML.
    ''' </summary>
    Protected Friend Overrides Sub DoCalculation()

    End Sub

    Protected Friend Overrides Sub AppendToXML(node As XmlNode)
        Call AppendXMLElement(node, "name", msName)

        For iSampleIndex As Integer = 0 To Size - 1
            ' Writes the name, then one element per sample that carries its index as an attribute.
            Call AppendXMLElement(node, "sample", Me(iSampleIndex), "index", XmlConvert.ToString(iSampleIndex))
        Next
    End Sub

    Protected Friend Overrides Sub LoadFromXML(node As XmlNode)
        For Each xmlChild As XmlNode In node.ChildNodes
            Select Case xmlChild.Name
                Case "name"
                    msName = xmlChild.InnerText
                Case "sample"
                    ' Samples are placed by their index attribute, so the elements may appear in
                    ' any order.
                    Dim position As Integer = ToInt(xmlChild, "index", 0)
                    SetSampleAt(position, ToSingle(xmlChild))
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Unlike the basic waves, a clone here is a separate instance.
    ''' </summary>
    Public Overrides Function Clone() As WaveAbstract
        ' Passing the current Size along with the samples lets the copy keep this wave's length.
        Return New WaveSample(Name, Samples, Size)
    End Function

    Public Overrides ReadOnly Property FriendlyTypeName As String
        Get
            Return "Sample"
        End Get
    End Property
End Class
