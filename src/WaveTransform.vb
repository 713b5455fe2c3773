' Builds a derived wave by resampling a source wave under a set of shaping settings. These are
' repetitions, a phase in degrees, a center point that skews the two source halves, a shortened
' length with optional repeat, amplification, DC offset and mirror symmetry. Each setter checks
' its range, stores the value and calls calculate. A CalculationComplete from the source does the
' same, so edits pass along a chain of waves. DoCalculation then rewrites every sample and
' rebuilds the display name from the non-default settings, and the settings plus the nested source
' are saved to and loaded from XML child elements through XMLHelper.
Imports System.Xml

Public Class WaveTransform
    Inherits WaveAbstract
    Implements ICheckableGroupItem

    'Private Class members
    Private msName As String = ""
    Private WithEvents mwSourceWave As WaveAbstract
    Private miRepetitions As Integer = 1
    Private msAmplification As Single = 1.0F
    Private msCenter As Single = 0.5F
    Private msLength As Single = 1.0F
    Private mbRepeat As Boolean = False
    Private msPhase As Single = 0.0F
    Private msDCOffset As Single = 0.0F
    Private mbSymmetric As Boolean = False
    Private mbMuted As Boolean = False

    'Constructors
    Public Sub New(ByVal xml As XmlNode)
        MyBase.New(xml)
        LoadFromXML(xml)
    End Sub
    Public Sub New()
        ' Without a given source, a sine WaveBasic is used and computed at once.
        mwSourceWave = New WaveBasic(WaveBasic.Waveform.Sine)
        calculate()
    End Sub
    Public Sub New(ByVal SourceWave As WaveAbstract)
        ' A transform of a transform copies its settings and wraps the inner source instead of
        ' stacking, so Clone yields one transform over the same source. Muted keeps its default.
        If TypeOf SourceWave Is WaveTransform Then
            Dim oSource = CType(SourceWave, WaveTransform)
            miRepetitions = oSource.Repetitions
            msAmplification = oSource.Amplification
            msCenter = oSource.Center
            msLength = oSource.Length
            mbRepeat = oSource.Repeat
            msPhase = oSource.Phase
            msDCOffset = oSource.DCOffset
            mbSymmetric = oSource.Symmetric
            mwSourceWave = oSource.SourceWave
        Else
            mwSourceWave = SourceWave
        End If
        calculate()
    End Sub

    'Publicly exposed properties
    Public Overrides Property Name() As String
        Get
            Return msName
        End Get
        Set(ByVal Value As String)
            'Not settable'
        End Set
    End Property
    Public Overrides ReadOnly Property CanSetName() As Boolean
        Get
            Return False
        End Get
    End Property
    Public Property SourceWave() As WaveAbstract
        Get
            Return mwSourceWave
        End Get
        Set(ByVal Value As WaveAbstract)
            ' A Nothing source is ignored and the current one is kept.
            If Value Is Nothing Then Exit Property
            mwSourceWave = Value
            calculate()
        End Set
    End Property
    Public Property Repetitions() As Integer
        Get
            Return miRepetitions
        End Get
        Set(ByVal Value As Integer)
            ' Values out of range or equal to the current one are dropped silently, with no
            ' recalculation. The other numeric setters follow the same rule with their own ranges.
            If Value > 0 And Value <> miRepetitions Then
                miRepetitions = Value
                calculate()
            End If
        End Set
    End Property
    Public Property Amplification() As Single
        Get
            Return msAmplification
        End Get
        Set(ByVal Value As Single)
            If Value >= -1.0F And Value <= 1.0F And Value <> msAmplification Then
                msAmplification = Value
                calculate()
            End If
        End Set
    End Property
    Public Property Center() As Single
        Get
            Return msCenter
        End Get
        Set(ByVal Value As Single)
            If Value >= 0.0F And Value <= 1.0F And Value <> msCenter Then
                msCenter = Value
                calculate()
            End If
        End Set
    End Property
    Public Property Length() As Single
        Get
            Return msLength
        End Get
        Set(ByVal Value As Single)
            If Value > 0.0F And Value <= 1.0F And Value <> msLength Then
                msLength = Value
                calculate()
            End If
        End Set
    End Property
    Public Property Repeat() As Boolean
        Get
            Return mbRepeat
        End Get
        Set(ByVal Value As Boolean)
            If Value <> mbRepeat Then
                mbRepeat = Value
                calculate()
            End If
        End Set
    End Property
    Public Property Phase() As Single
        Get
            Return msPhase
        End Get
        Set(ByVal Value As Single)
            ' Phase is in degrees, with 360 covering one full pass through the source.
            If Value >= -180 And Value <= 180 And Value <> msPhase Then
                msPhase = Value
                calculate()
            End If
        End Set
    End Property
    Public Property DCOffset() As Single
        Get
            Return msDCOffset
        End Get
        Set(ByVal value As Single)
            If value >= -1 And value <= 1 And value <> msDCOffset Then
                msDCOffset = value
                calculate()
            End If
        End Set
    End Property
    Public Property Symmetric() As Boolean
        Get
            Return mbSymmetric
        End Get
        Set(ByVal value As Boolean)
            If value <> mbSymmetric Then
                mbSymmetric = value : calculate()
            End If
        End Set
    End Property
    Public Property Muted() As Boolean
        Get
            Return mbMuted
        End Get
        Set(value As Boolean)
            If value <> mbMuted Then
                mbMuted = value
                ' Muting recalculates nothing. It only raises CalculationComplete so that
                ' listeners pick up the new state.
                RaiseCalculationCompleteEvent()
            End If
        End Set
    End Property

    'Main functions
    Protected Friend Overrides Sub DoCalculation()
        ' Duration of the source wave in the target wave: 
        Dim iLengthSamples As Integer = CInt(MyBase.Size * msLength)

        ' Duration of the 1st half of the source wave in the target wave: 
        Dim iCenterSamples As Integer

        ' Position of the 1st half of the source wave in the target wave (negative for right shift): 
        Dim iSampleCounter As Integer

        ' The size of a half wave which may become 'symmetric'
        Dim iMiddlePos As Integer

        ' Temporary sample value: 
        Dim sTmpSample As Single

        Dim sSlope1 As Single, sOffset1 As Single
        Dim sSlope2 As Single, sOffset2 As Single

        ' Example: Size 256 with Length 0.5 and Center 0.25 gives a 128-sample segment whose first
        ' 32 samples play the first half of the source.
        iCenterSamples = CInt(iLengthSamples * msCenter)

        iSampleCounter = 0
        sTmpSample = 0.0F

        ' These two slopes map the normalized position p in [0,1) so that [0,Center) covers source
        ' [0,0.5) and [Center,1) covers [0.5,1). With Center 0.25, p 0.125 maps to 0.25, and p
        ' 0.625 maps to 0.625 x 0.667 + 0.333 = 0.75.
        sSlope1 = CSng(0.5 / msCenter)
        sOffset1 = 0.0F
        ' At Center 1 this divides by zero, but every counter is then below iCenterSamples, so the
        ' second mapping is never taken.
        sSlope2 = CSng(0.5 / (1.0F - msCenter))
        sOffset2 = CSng(0.5F - sSlope2 * msCenter)

        iMiddlePos = MyBase.Size \ 2
        If msCenter = 0 Then sSlope1 = 1000


        For dx As Integer = 0 To MyBase.Size - 1
            'Read from beginning of buffer if symmetric
            If dx > iMiddlePos And mbSymmetric Then
                ' Second-half samples mirror first-half samples already written in this pass: with
                ' Size 256, dx 129 reads 127 and dx 255 reads 1. They are negated around the DC
                ' level, because the offset is removed here and added back below. For that half,
                ' Symmetric takes priority over Length and Repeat.
                sTmpSample = -(Me(iMiddlePos - (dx - iMiddlePos)) - msDCOffset)
                ' Make sure the phase shift is properly handled at the beginning of the target wave: 
            ElseIf dx >= iLengthSamples Then
                ' Are there repeats? (either clean-cut at the end, optionally with DC Offset for negative phase shifts or Zero-points)
                If mbRepeat Then
                    ' Reads samples already written below iLengthSamples, repeating the first
                    ' segment to the end. Their DC offset is removed, since it is added below.
                    sTmpSample = Me(dx Mod iLengthSamples) - msDCOffset
                Else
                    ' Without repeat, the tail past the shortened length sits at the DC offset
                    ' level, since the offset is still added below.
                    sTmpSample = 0.0F
                End If
            Else
                ' Move target pointer according to phase, then double for repetitions
                iSampleCounter = dx - CInt(iLengthSamples * msPhase / 360.0F)
                iSampleCounter = iSampleCounter * miRepetitions
                ' Handle wrapping to the beginning due to repetitions 
                iSampleCounter = iSampleCounter Mod iLengthSamples
                If iSampleCounter < 0 Then iSampleCounter += iLengthSamples

                ' Map the position onto the source wave, split at the center point
                Dim dbTmpPos#
                dbTmpPos = iSampleCounter / iLengthSamples
                If iSampleCounter < iCenterSamples Then
                    dbTmpPos = sSlope1 * dbTmpPos + sOffset1
                Else
                    dbTmpPos = dbTmpPos * sSlope2 + sOffset2
                End If
                sTmpSample = mwSourceWave(CInt(dbTmpPos * MyBase.Size))
                sTmpSample *= msAmplification

            End If

            MyBase.SetSampleAt(dx, sTmpSample + msDCOffset)
        Next

        ' The name is rebuilt after the samples, so it matches the settings they were computed
        ' from.
        BuildName()
    End Sub
    Private Sub mwSourceWave_CalculationComplete(ByVal Sender As WaveAbstract, ByVal e As EventArgs) Handles mwSourceWave.CalculationComplete
        ' Recomputes whenever the source finishes its own calculation, so upstream edits reach
        ' this transform.
        calculate()
    End Sub
    Protected Friend Overrides Sub AppendToXML(ByVal node As XmlNode)
        XMLHelper.AppendXMLElement(node, "repetitions", miRepetitions)
        XMLHelper.AppendXMLElement(node, "amplification", msAmplification)
        XMLHelper.AppendXMLElement(node, "center", msCenter)
        XMLHelper.AppendXMLElement(node, "length", msLength)
        XMLHelper.AppendXMLElement(node, "repeat", mbRepeat)
        XMLHelper.AppendXMLElement(node, "phase", msPhase)
        XMLHelper.AppendXMLElement(node, "dcoffset", msDCOffset)
        XMLHelper.AppendXMLElement(node, "symmetric", mbSymmetric)
        ' The source wave is saved through its own SaveTo after the settings, and LoadFromXML
        ' reads it back with WaveAbstract.LoadWave.
        mwSourceWave.SaveTo(node)
    End Sub
    Protected Friend Overrides Sub LoadFromXML(ByVal node As XmlNode)
        Dim iPriorReps As Integer = miRepetitions
        ' Zero marks that no repetition count has been read yet. An octave element maps n to
        ' 2^(n-1) repetitions (octave 3 gives 4), but only while none has been read. A repetitions
        ' element always overwrites, so it wins in any order. If neither element appears, the
        ' prior count is restored.
        miRepetitions = 0
        For Each xn As XmlNode In node.ChildNodes
            Select Case xn.Name
                Case "octave"
                    If miRepetitions <> 0 Then Continue For
                    miRepetitions = CInt(2 ^ (XMLHelper.ToInt(xn) - 1))
                Case "repetitions" : miRepetitions = XMLHelper.ToInt(xn)
                Case "amplification" : msAmplification = XMLHelper.ToSingle(xn)
                Case "center" : msCenter = XMLHelper.ToSingle(xn)
                Case "length" : msLength = XMLHelper.ToSingle(xn)
                Case "repeat" : mbRepeat = XMLHelper.ToBoolean(xn)
                Case "phase" : msPhase = XMLHelper.ToSingle(xn)
                Case "dcoffset" : msDCOffset = XMLHelper.ToSingle(xn)
                Case "symmetric" : mbSymmetric = XMLHelper.ToBoolean(xn)
                Case "wave" : mwSourceWave = WaveAbstract.LoadWave(xn)
                    AddHandler mwSourceWave.CalculationComplete, AddressOf mwSourceWave_CalculationComplete
            End Select
        Next
        If miRepetitions = 0 Then miRepetitions = iPriorReps

        ' The samples are computed once, after the whole node has been read, so every setting is
        ' in place first.
        DoCalculation()
    End Sub
    Private Sub BuildName()
        Dim strName As String = SourceWave.Name
        Dim strSuffix As String = ""

        If miRepetitions > 1 Then strSuffix += ", Repeat: " & miRepetitions & "x"
        If msAmplification <> 1.0F Then strSuffix += ", Amp: " & msAmplification.ToString("0.00")
        If msCenter <> 0.5F Then strSuffix += ", Center: " & msCenter.ToString("0.00")
        ' Repeat only changes samples when Length is below 1, so it is listed only in that case.
        If msLength < 1.0F Then
            strSuffix += ", Length: " & msLength.ToString("0.00")
            If mbRepeat Then strSuffix += ", Repeat"
        End If
        If msPhase <> 0.0F Then strSuffix += ", Phase: " + msPhase.ToString("0.00'°'")
        If msDCOffset <> 0.0F Then strSuffix += ", DC: " + msDCOffset.ToString("0.000")
        If mbSymmetric Then strSuffix += ", Symmetric"

        ' Only non-default settings are listed. Substring(2) drops the leading ", ", giving for
        ' example the source name followed by " (Repeat: 2x, Amp: 0.50)".
        If strSuffix.Length > 0 Then
            strSuffix = " (" & strSuffix.Substring(2) & ")"
            strName &= strSuffix
        End If

        msName = strName
        RaiseNameChangedEvent()
    End Sub

    'Overridden functions from base class'
    Public Overrides Function Clone() As WaveAbstract
        Return New WaveTransform(Me)
    End Function
    Public Overrides ReadOnly Property FriendlyTypeName As String
        Get
            Return "Transformation"
        End Get
    End Property

    'Methods from ICheckableGroupItem'
    Public Property Checked As Boolean Implements ICheckableGroupItem.Checked
        Get
            ' Checked is the inverse of Muted, so checking an item unmutes it and raises the same
            ' event.
            Return Not Muted
        End Get
        Set(value As Boolean)
            Muted = Not value
        End Set
    End Property
End Class
