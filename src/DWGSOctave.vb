' Keeps a fixed shared table of eight octave entries, each pairing a display name with a length
' and a harmonics count. Because the constructor is private, the list built when the type loads is
' the only source of instances, and callers reach it through All.
Imports NAudio.Wave
Public Class DWGSOctave
    ''' <summary>
    ''' Entries run in order from Octave 1 to Octave 8, so a list index equals the octave number
    ''' minus one. Harmonics drop from 320 to 2, while lengths fall in steps from 2048 to 512.
    ''' </summary>
    Private Shared sAll As New List(Of DWGSOctave) From {
        New DWGSOctave("Octave 1", 2048, 320),
        New DWGSOctave("Octave 2", 2048, 160),
        New DWGSOctave("Octave 3", 1024, 80),
        New DWGSOctave("Octave 4", 1024, 40),
        New DWGSOctave("Octave 5", 512, 20),
        New DWGSOctave("Octave 6", 512, 10),
        New DWGSOctave("Octave 7", 512, 5),
        New DWGSOctave("Octave 8", 512, 2)
    }

    Private msName As String
    Private miLength As Integer
    Private miHarmonics As Integer

    Private Sub New(Name As String, Length As Integer, Harmonics As Integer)
        msName = Name
        miLength = Length
        miHarmonics = Harmonics
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return msName
        End Get
    End Property
    Public ReadOnly Property Length As Integer
        Get
            Return miLength
        End Get
    End Property
    Public ReadOnly Property Harmonics As Integer
        Get
            Return miHarmonics
        End Get
    End Property
    Public Shared ReadOnly Property All As List(Of DWGSOctave)
        Get
            Return sAll
        End Get
    End Property
End Class
