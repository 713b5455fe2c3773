' Fills the wave with seeded pseudo-random noise, which the Pink and Brown flavours shape in the
' frequency domain. Setting Seed or Flavour triggers a full recomputation, so the samples follow
' both values, and the read-only name reports them. The XML form stores the flavour as an integer
' under "flavor" and the seed under "seed".
Imports System.Xml

Public Class WaveNoise
    Inherits WaveAbstract

#Region "Constructors"
    Public Sub New(xml As XmlNode)
        MyBase.New(xml)
        LoadFromXML(xml)
    End Sub

    Public Sub New()
        meFlavour = NoiseFlavour.White
        miSeed = 0
        ' Computes at once, so a new White noise with seed 0 has samples before anything reads
        ' them.
        calculate()
    End Sub
#End Region

    Public Enum NoiseFlavour
        White
        Pink
        Brown
    End Enum

#Region "Fields"
    Private miSeed As Integer = 0
    Private meFlavour As NoiseFlavour = NoiseFlavour.White
#End Region

    Public Overrides Property Name As String
        Set(ByVal value As String)

        End Set
        Get
            Return "Noise (Seed: " & Me.Seed & ", Flavour: " & Me.Flavour.ToString & ")"
        End Get
    End Property

    Public Overrides ReadOnly Property CanSetName As Boolean
        Get
            Return False
        End Get
    End Property

    Public Property Seed As Integer
        Get
            Return miSeed
        End Get
        Set(value As Integer)
            miSeed = value
            calculate()
        End Set
    End Property

    Public Property Flavour As NoiseFlavour
        Get
            Return meFlavour
        End Get
        Set(value As NoiseFlavour)
            meFlavour = value
            calculate()
        End Set
    End Property

    Protected Friend Overrides Sub DoCalculation()
        ' A Random built with a fixed seed repeats its sequence, so the same seed, flavour and
        ' size give the same samples each time this runs.
        Dim rndRand As Random = New Random(miSeed)
        Dim afNoise(Size - 1) As Single
        For iSampleIndex As Integer = 0 To Size - 1
            ' Each raw value lies in [-1, 1), because NextDouble returns values in [0, 1).
            afNoise(iSampleIndex) = (rndRand.NextDouble * 2 - 1)
        Next

        ' White (0) keeps the raw noise. Pink and Brown scale the real part of each bin down
        ' linearly, reaching 0 at iRange and staying 0 above it. With Size 256, iRange is 170 for
        ' Pink and 128 for Brown.
        If CInt(Flavour) Then
            Dim cSpectrum() As NAudio.Dsp.Complex = FFTHelper.NAudioFFT(afNoise)
            Dim iRange As Integer = Size
            Select Case Flavour
                Case NoiseFlavour.Pink
                    iRange = ((Size * 2) \ 3)
                Case NoiseFlavour.Brown
                    iRange = Size \ 2
            End Select

            For iSampleIndex = 0 To Size - 1
                ' Bin 0 keeps its full value; with iRange 128, bin 64 is halved.
                Dim nMultiplier As Single = Math.Max(0, 1 - (CSng(iSampleIndex) / iRange))
                cSpectrum(iSampleIndex).X = cSpectrum(iSampleIndex).X * nMultiplier
            Next

            afNoise = FFTHelper.NAudioIFFT(cSpectrum, 0, 0, 0)
        End If


        For iSampleIndex = 0 To Size - 1
            SetSampleAt(iSampleIndex, afNoise(iSampleIndex))
        Next
    End Sub

    Protected Friend Overrides Sub AppendToXML(node As XmlNode)
        Call AppendXMLElement(node, "flavor", CInt(meFlavour))
        Call AppendXMLElement(node, "seed", miSeed)
    End Sub

    Protected Friend Overrides Sub LoadFromXML(node As XmlNode)
        For Each xmlChild As XmlNode In node.ChildNodes
            Select Case xmlChild.Name
                Case "flavor"
                    ' The fields are set directly rather than through the properties, so neither
                    ' assignment triggers its own recomputation; the single DoCalculation below
                    ' then uses both loaded values.
                    meFlavour = CInt(xmlChild.InnerText)
                Case "seed"
                    miSeed = ToInt(xmlChild)
            End Select
        Next

        DoCalculation()
    End Sub

    Public Overrides Function Clone() As WaveAbstract
        ' The initializer goes through the properties, so the copy recomputes after each
        ' assignment and ends with the same samples as this wave.
        Return New WaveNoise With {.Flavour = meFlavour, .Seed = miSeed}
    End Function

    Public Overrides ReadOnly Property FriendlyTypeName As String
        Get
            Return "Noise"
        End Get
    End Property
End Class
