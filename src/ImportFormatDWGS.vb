' Imports a fixed 32768-byte file as four numbered waveforms, taking the first 2048 bytes of each
' 8192-byte quarter.
Imports System.IO

Public Class ImportFormatDWGS : Inherits ImportFormat
    Public Sub New()
        MyBase.New("Korg DWGS (DW6000 + DW8000)", False)
    End Sub

    Protected Overrides Function CanReadInternal(FilePath As String) As Boolean
        Return New FileInfo(FilePath).Length = 32768
    End Function

    Protected Overrides Function ReadInternal(FilePath As String, SampleCount As Integer) As Boolean
        Dim liData() As Byte = IO.File.ReadAllBytes(FilePath)
        For i As Integer = 0 To 3
            Dim data(2047) As Byte
            ' Copies start at offsets 0, 8192, 16384 and 24576, skipping the remaining 6144 bytes
            ' of each quarter. SampleCount is ignored.
            Array.Copy(liData, i * 8192, data, 0, 2048)
            CreateWaveform(data)
        Next
        Return True
    End Function
End Class
