' Forms the base for importers whose files have one exact size and hold waveforms at known byte
' positions. A subclass passes the size and registers SegmentInfo entries in its constructor.
' CanRead accepts only a file of exactly that length. ReadInternal copies each registered segment,
' in registration order, into a waveform named after the segment, and ignores SampleCount.
Imports System.IO

Public MustInherit Class ImportFormat8BitSpecific : Inherits ImportFormat
    Private ReadOnly miFileSize As Integer
    ''' <summary>
    ''' Starts empty and is filled only by subclass constructors, so the order of the Add calls
    ''' there sets the order of the resulting waveforms.
    ''' </summary>
    Private _SegmentInfos As New TypedCollection(Of SegmentInfo)

    Protected Sub New(Name As String, FileSize As Integer)
        MyBase.New(Name, False)
        miFileSize = FileSize
    End Sub

    Protected Overrides Function CanReadInternal(FilePath As String) As Boolean
        ' The length must match exactly, so a file even one byte longer or shorter is rejected.
        Return New FileInfo(FilePath).Length = miFileSize
    End Function

    Protected Overrides Function ReadInternal(FilePath As String, SampleCount As Integer) As Boolean
        ' Any exception, such as a segment reaching past the data, makes Read return False, but
        ' waveforms created before the failure stay in Waveforms.
        Try
            Dim liData() As Byte = IO.File.ReadAllBytes(FilePath)
            For Each segInfo As SegmentInfo In SegmentInfos
                Dim data(segInfo.Size - 1) As Byte
                Array.Copy(liData, segInfo.Start, data, 0, segInfo.Size)
                CreateWaveform(data, segInfo.Name)
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Protected ReadOnly Property SegmentInfos As TypedCollection(Of SegmentInfo)
        Get
            Return _SegmentInfos
        End Get
    End Property

    ''' <summary>
    ''' Each entry gives a byte offset and a length within the file, and the name is appended after
    ''' the file-name prefix.
    ''' </summary>
    Protected Class SegmentInfo
        Private _Name As String
        Private _Start As Integer
        Private _Size As Integer

        Public Sub New(Name As String, Start As Integer, Size As Integer)
            _Name = Name
            _Start = Start
            _Size = Size
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _Name
            End Get
        End Property

        Public ReadOnly Property Start As Integer
            Get
                Return _Start
            End Get
        End Property

        Public ReadOnly Property Size As Integer
            Get
                Return _Size
            End Get
        End Property
    End Class
End Class
