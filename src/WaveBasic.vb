' Generates one cycle of a triangle, square or sine wave across the wave's Size samples. Setting
' Form stores the shape, derives the wave's GUID from the shape's name so that equal shapes share
' an identity, and recomputes the samples; loading from XML goes through the same setter. The name
' is the shape's enum name and can't be changed.
Imports System.Xml

Public Class WaveBasic
    Inherits WaveAbstract

#Region "Constructors"
    Public Sub New(xml As XmlNode)
        MyBase.New(xml)
        LoadFromXML(xml)
    End Sub

    Public Sub New()
        Form = Waveform.Sine
    End Sub

    Public Sub New(Form As Waveform)
        Me.Form = Form
    End Sub
#End Region


    Public Enum Waveform
        Triangle
        Square
        Sine
    End Enum

    Public Overrides Property Name As String
        Set(ByVal value As String)

        End Set
        Get
            Return meWaveform.ToString
        End Get
    End Property

    Public Overrides ReadOnly Property CanSetName As Boolean
        Get
            Return False
        End Get
    End Property

#Region "Properties"
    Private meWaveform As Waveform

    Public Property Form As Waveform
        Get
            Return meWaveform
        End Get
        Set(value As Waveform)
            meWaveform = value
            ' For example, Form = Sine derives the GUID from the string "MIRAVEX.Sine", so every
            ' sine instance gets the same GUID.
            OverrideGUID(StringHelper.GUIDFromString("MIRAVEX." & meWaveform.ToString))
            calculate()
        End Set
    End Property
#End Region

    Protected Friend Overrides Sub DoCalculation()
        Dim HalfSize As Integer = Size \ 2
        For iSampleIndex As Integer = 0 To Size - 1
            Select Case meWaveform
                Case Waveform.Triangle
                    ' The triangle rises over the first half and falls over the second; with Size
                    ' 8 (HalfSize 4) the samples are -1, -0.5, 0, 0.5, 1, 0.5, 0, -0.5.
                    If iSampleIndex < Size \ 2 Then
                        SetSampleAt(iSampleIndex, (iSampleIndex / HalfSize) * 2 - 1)
                    Else
                        SetSampleAt(iSampleIndex, ((1 - ((iSampleIndex - HalfSize) / HalfSize)) * 2 - 1))
                    End If
                Case Waveform.Square
                    If iSampleIndex < Size \ 2 Then
                        SetSampleAt(iSampleIndex, 1)
                    Else
                        SetSampleAt(iSampleIndex, -1)
                    End If
                Case Waveform.Sine
                    ' One full period spans Size samples, starting at 0 and rising first.
                    SetSampleAt(iSampleIndex, Math.Sin(2 * Math.PI * (iSampleIndex / Size)))
            End Select
        Next
    End Sub

    Protected Friend Overrides Sub AppendToXML(node As XmlNode)
        Call AppendXMLElement(node, "form", CInt(meWaveform))
    End Sub

    Protected Friend Overrides Sub LoadFromXML(node As XmlNode)
        For Each XMLChild As XmlNode In node.ChildNodes
            Select Case XMLChild.Name
                Case "form"
                    ' The stored integer is cast to the enum and assigned through Form, which also
                    ' resets the GUID and recalculates.
                    Form = CType(CInt(XMLChild.InnerText), Waveform)
            End Select
        Next
    End Sub

    Public Overrides Function Clone() As WaveAbstract
        Return Me
    End Function

    Public Overrides ReadOnly Property FriendlyTypeName As String
        Get
            Return "Basic Waveform"
        End Get
    End Property
End Class
