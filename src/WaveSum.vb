' Builds a wave by adding up the samples of its parts, each held as a WaveTransform, then scaling
' the sum so that its largest magnitude is exactly 1. Adding or removing a part, or any part
' raising CalculationComplete, recomputes the whole sum. The part collection carries the same name
' as the sum. In XML the sum stores its name and a "waves" element that holds each part with a
' "muted" attribute.
Imports System.Xml

Public Class WaveSum
    Inherits WaveAbstract
    Implements Collections.IEnumerable

#Region "Constructor"
    Public Sub New(xml As XmlNode)
        MyBase.New(xml)
        LoadFromXML(xml)
    End Sub

    Public Sub New()
        ' A new sum starts with one default part.
        Me.Add(New WaveTransform)
    End Sub

    Public Sub New(Wave As WaveAbstract)
        ' Only an exact WaveTransform is added as it is; any other wave, including a subclass, is
        ' wrapped, because DoCalculation and AppendToXML cast every part to WaveTransform.
        If Wave.GetType = GetType(WaveTransform) Then Me.Add(Wave) Else Me.Add(New WaveTransform(Wave))
    End Sub
#End Region

    Private msWaveName As String = "Untitled"
    Private mcSourceWaves As New CollectionWave("Parts")

    Public Overrides Property Name As String
        Set(ByVal value As String)
            msWaveName = value
            mcSourceWaves.Name = value
            RaiseNameChangedEvent()
        End Set
        Get
            Return msWaveName
        End Get
    End Property

    Public Overrides ReadOnly Property CanSetName As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overloads Sub Add(Wave As WaveAbstract)
        mcSourceWaves.Add(Wave, Nothing, Nothing)
        ' Subscribing keeps the sum current when the part later recomputes itself.
        AddHandler Wave.CalculationComplete, AddressOf SourceWaveCalculationComplete
        calculate()
    End Sub

    Public Overloads Sub Remove(Wave As WaveAbstract)
        mcSourceWaves.Remove(Wave)
        RemoveHandler Wave.CalculationComplete, AddressOf SourceWaveCalculationComplete
        calculate()
    End Sub

    Public ReadOnly Property Items As CollectionWave
        Get
            Return mcSourceWaves
        End Get
    End Property

    Default Public ReadOnly Property SourceWaves(Index As Integer) As WaveAbstract
        Get
            ' Index is 0-based here and is shifted by one for the collection; an index out of
            ' range gives Nothing instead of throwing.
            If Index >= 0 And Index < mcSourceWaves.Count Then
                Return mcSourceWaves(Index + 1)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Protected Friend Overrides Sub DoCalculation()
        Dim nHighestSample As Single = 0
        For iSampleIndex As Integer = 0 To Size - 1
            Dim Sample As Single = 0
            For Each Wave As WaveTransform In mcSourceWaves
                If Not Wave.Muted Then Sample += Wave(iSampleIndex)
            Next

            If Math.Abs(Sample) > nHighestSample Then nHighestSample = Math.Abs(Sample)
            SetSampleAt(iSampleIndex, Sample)
        Next

        ' Normalisation scales up as well as down: parts summing to 1.4 at the peak and -0.7
        ' elsewhere become 1 and -0.5. If every part is muted or silent, the peak stays 0 and the
        ' zeros are kept, which avoids a division by zero.
        If nHighestSample > 0 Then
            For iSampleIndex As Integer = 0 To Size - 1
                SetSampleAt(iSampleIndex, SampleAt(iSampleIndex) / nHighestSample)
            Next
        End If
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mcSourceWaves.GetEnumerator
    End Function

    Private Sub SourceWaveCalculationComplete(Sender As WaveAbstract, e As EventArgs)
        ' Any change in a part triggers a full recomputation of every sample.
        calculate()
    End Sub

    Protected Friend Overrides Sub AppendToXML(node As XmlNode)
        AppendXMLElement(node, "name", msWaveName)

        Dim xmlWaves As XmlNode = node.OwnerDocument.CreateNode(XmlNodeType.Element, "waves", "")
        node.AppendChild(xmlWaves)


        For Each Wave As WaveTransform In mcSourceWaves
            ' The node returned by SaveTo gets the muted flag as XmlConvert text, "true" or
            ' "false", which LoadFromXML reads back.
            CType(Wave.SaveTo(xmlWaves), XmlElement).SetAttribute("muted", XmlConvert.ToString(Wave.Muted))
        Next
    End Sub

    Protected Friend Overrides Sub LoadFromXML(node As XmlNode)
        mcSourceWaves.Clear()

        For Each xmlChild As XmlNode In node.ChildNodes
            Select Case xmlChild.Name
                Case "name"
                    msWaveName = xmlChild.InnerText
                    mcSourceWaves.Name = msWaveName
                Case "waves"
                    For Each xmlChild2 As XmlNode In xmlChild.ChildNodes
                        Dim Wave As WaveTransform = LoadWave(xmlChild2)
                        Wave.Muted = ToBoolean(xmlChild2, "muted", False)
                        AddHandler Wave.CalculationComplete, AddressOf SourceWaveCalculationComplete

                        ' Parts go straight into the collection rather than through Add, so no
                        ' recomputation happens per part; the single DoCalculation below covers
                        ' them all.
                        mcSourceWaves.Add(Wave, Nothing, Nothing)
                    Next
            End Select
        Next

        DoCalculation()
    End Sub

    Public Overloads Overrides Function Clone() As WaveAbstract
        Dim hReturn As New WaveSum With {.Name = Name}
        ' The new sum starts with a default part, which the copy must not keep.
        hReturn.Remove(hReturn(0))
        For Each Wave As WaveAbstract In Me
            ' Each part goes through its own Clone and then through Add, so the copy subscribes to
            ' the cloned parts and recomputes after each one.
            hReturn.Add(Wave.Clone)
        Next

        Return hReturn
    End Function

    Public Overrides ReadOnly Property FriendlyTypeName As String
        Get
            Return "Complex Waveform"
        End Get
    End Property
End Class
