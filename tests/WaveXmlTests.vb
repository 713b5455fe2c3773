Imports JALVANO

Public Class WaveXmlTests
    ''' <summary>
    ''' Saves into a new XmlDocument and loads from its FirstChild, so SaveTo must write the wave as
    ''' the document's first node.
    ''' </summary>
    Private Shared Function RoundTrip(Wave As WaveAbstract) As WaveAbstract
        Dim oDocument As New Xml.XmlDocument
        Wave.SaveTo(oDocument)
        Return WaveAbstract.LoadWave(oDocument.FirstChild)
    End Function

    ''' <summary>
    ''' Sets many transform settings away from their defaults at once, so saving and cloning have to
    ''' carry all of them.
    ''' </summary>
    Private Shared Function Symmetric() As WaveTransform
        Return New WaveTransform(New WaveBasic(WaveBasic.Waveform.Triangle)) With {
            .Repetitions = 3, .Amplification = 0.7F, .Center = 0.4F, .Length = 0.6F, .Repeat = True,
            .Phase = 30, .DCOffset = 0.1F, .Symmetric = True}
    End Function

    Private Shared Function Organ() As WaveSum
        Dim oSum As New WaveSum(Symmetric()) With {.Name = "Organ"}
        ' The second part is a muted noise part with seed 3.
        Dim oMuted As New WaveTransform(New WaveNoise With {.Seed = 3}) With {.Muted = True}
        oSum.Add(oMuted)
        Return oSum
    End Function

    <Fact>
    Public Sub EveryWaveTypeLoadsBackAsItWasSaved()
        Dim aoWaves As WaveAbstract() = {
            New WaveBasic(WaveBasic.Waveform.Square),
            New WaveNoise With {.Seed = 9, .Flavour = WaveNoise.NoiseFlavour.Pink},
            New WaveSample("Saved", {0.25F, -0.5F, 0.75F}),
            Symmetric(),
            Organ()}
        For Each oWave As WaveAbstract In aoWaves
            Dim oLoaded As WaveAbstract = RoundTrip(oWave)
            ' IsType checks for the exact type, not a derived one.
            Assert.IsType(oWave.GetType, oLoaded)
            Assert.Equal(oWave.GUID, oLoaded.GUID)
            Assert.Equal(oWave.Name, oLoaded.Name)
            Assert.Equal(oWave.Samples, oLoaded.Samples)
        Next
        ' The muted flag is checked on its own, because comparing samples would not show whether a
        ' muted part came back.
        Dim oSum As WaveSum = DirectCast(RoundTrip(Organ()), WaveSum)
        Assert.Equal(2, oSum.Items.Count)
        Assert.True(DirectCast(oSum(1), WaveTransform).Muted)
    End Sub

    <Fact>
    Public Sub CopiesEqualTheirOriginals()
        Dim oTransform As WaveTransform = Symmetric()
        Dim oTransformCopy As WaveTransform = DirectCast(oTransform.Clone, WaveTransform)
        Assert.True(oTransformCopy.Symmetric)
        Assert.True(oTransform.Samples.SequenceEqual(oTransformCopy.Samples), "transform")

        Dim oSum As WaveSum = Organ()
        ' The part is unmuted before cloning, so both parts count in the samples that are
        ' compared.
        DirectCast(oSum(1), WaveTransform).Muted = False
        Dim oSumCopy As WaveSum = DirectCast(oSum.Clone, WaveSum)
        ' Cloning a sum gives it a new GUID.
        Assert.NotEqual(oSum.GUID, oSumCopy.GUID)
        Assert.Equal(oSum.Items.Count, oSumCopy.Items.Count)
        Assert.True(oSum.Samples.SequenceEqual(oSumCopy.Samples), "sum")

        Dim oNoise As New WaveNoise With {.Seed = 5}
        Dim oNoiseCopy As WaveAbstract = oNoise.Clone
        Assert.NotSame(oNoise, oNoiseCopy)
        Assert.Equal(oNoise.Samples, oNoiseCopy.Samples)
    End Sub

    <Fact>
    Public Sub SumIsNormalisedToItsPeakAndSkipsMutedParts()
        Dim oSum As New WaveSum(New WaveTransform(New WaveBasic(WaveBasic.Waveform.Square)) With {.Amplification = 0.5F})
        ' A single square part at amplification 0.5 is still scaled up to a peak of 1.
        Assert.Equal(1.0F, oSum.Samples.Max, 4)
        Dim oSine As New WaveTransform(New WaveBasic(WaveBasic.Waveform.Sine))
        oSum.Add(oSine)
        Dim afBoth As Single() = oSum.Samples
        ' Absolute values are used because the sum's largest magnitude can be negative.
        Assert.Equal(1.0F, afBoth.Max(Function(s) Math.Abs(s)), 4)
        oSine.Muted = True
        Assert.NotEqual(afBoth, oSum.Samples)
        Assert.Equal(1.0F, oSum.Samples.Max, 4)
        Assert.Same(oSine, oSum(1))
        ' An index past the last part returns Nothing instead of throwing.
        Assert.Null(oSum(2))
    End Sub
End Class
