' Lists the available importers and provides their common read path. The shared All list holds one
' instance of each importer. A caller checks a path with CanRead, then calls Read. Read resets the
' instance's waveform list and hands off to the subclass's ReadInternal. The subclass turns raw
' data into waveforms through the CreateWaveform overloads, and those waveforms are then exposed
' through Waveforms.
Imports System.IO

Public MustInherit Class ImportFormat
    Private Shared scFormats As TypedCollection(Of ImportFormat)

    Public Shared ReadOnly Property All As TypedCollection(Of ImportFormat)
        Get
            ' The list is built on first access and then reused, so each format is a single
            ' long-lived instance whose Waveforms keep the results of its most recent Read.
            If scFormats Is Nothing Then
                scFormats = New TypedCollection(Of ImportFormat) From {New ImportFormatWave, New ImportFormatDWGS, New ImportFormatESQ1Low, New ImportFormatESQ1High, New ImportFormat8Bit, New ImportFormat16BitBig, New ImportFormat16BitLittle}
            End If
            Return scFormats
        End Get
    End Property

    Private msImportFileName As String
    ''' <summary>
    ''' A single list is kept per instance for every read, which is why Read clears it first.
    ''' </summary>
    Private mcWaveforms As New CollectionWave("Contained Waveforms")
    Private _Name As String
    Private _VariableSize As Boolean

    Protected Sub New(Name As String, VariableSize As Boolean)
        _Name = Name
        _VariableSize = VariableSize
    End Sub

    Protected MustOverride Function CanReadInternal(FilePath As String) As Boolean
    Default Public ReadOnly Property CanRead(FilePath As String) As Boolean
        Get
            ' A missing file returns False without consulting the subclass, so subclasses can
            ' assume the path exists.
            If IO.File.Exists(FilePath) Then Return CanReadInternal(FilePath) Else Return False
        End Get
    End Property

    Protected MustOverride Function ReadInternal(FilePath As String, SampleCount As Integer) As Boolean
    Public Function Read(FilePath As String, SampleCount As Integer) As Boolean
        If CanRead(FilePath) Then
            ' The prefix keeps a trailing space: for the path C:\x\bank.bin it is "bank ", so the
            ' first unnamed waveform becomes "bank 1".
            msImportFileName = String.Concat(Path.GetFileNameWithoutExtension(FilePath), " ")
            ' Clearing before ReadInternal keeps waveforms from a previous file out of this
            ' result.
            mcWaveforms.Clear()
            Return ReadInternal(FilePath, SampleCount)
        Else
            Return False
        End If
    End Function

    Protected Sub CreateWaveform(Data() As Byte)
        ' Numbering uses the count before adding plus one, so names run 1, 2, 3 in the order the
        ' waveforms are created.
        mcWaveforms.Add(New WaveSample(String.Concat(msImportFileName, mcWaveforms.Count + 1), Data))
    End Sub

    Protected Sub CreateWaveform(Data() As Byte, Name As String)
        ' The given name is appended after the file-name prefix, for example "bank " followed by
        ' "SINE (1)".
        mcWaveforms.Add(New WaveSample(msImportFileName & Name, Data))
    End Sub

    Protected Sub CreateWaveform(Data() As UShort)
        mcWaveforms.Add(New WaveSample(String.Concat(msImportFileName, mcWaveforms.Count + 1), Data))
    End Sub

    Protected Sub CreateWaveform(Data() As UShort, Name As String)
        mcWaveforms.Add(New WaveSample(msImportFileName & Name, Data))
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property

    Public ReadOnly Property VariableSize As Boolean
        Get
            Return _VariableSize
        End Get
    End Property

    Public ReadOnly Property Waveforms As CollectionWave
        Get
            Return mcWaveforms
        End Get
    End Property
End Class
