' Collects small shared helpers for text drawing and keys: a cached default StringFormat, cache
' keys for brushes, a stable GUID derived from a string, and mappings from ContentAlignment to
' horizontal and vertical alignment values. The methods do not depend on one another, apart from
' the cached format field.
Imports System.Security.Cryptography

Public Class StringHelper
    Private Shared moStringFormat As StringFormat

    Public Shared Function DefaultStringFormat() As StringFormat
        ' The format is built once on first use and then shared by every caller, so a change made
        ' to it is seen everywhere.
        If moStringFormat Is Nothing Then
            moStringFormat = New StringFormat(StringFormatFlags.NoWrap) With {.LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter, .Alignment = StringAlignment.Near}
        End If
        Return moStringFormat
    End Function

    ''' <summary>Returns a string to cache specified Brush</summary>
    ''' <param name="Brush">The brush to create a cache string for</param>
    ''' <returns></returns>
    Public Shared Function GetBrushKey(Brush As Brush) As String
        Dim Key As String = ""
        ' Solid brushes are keyed by color, but gradient brushes only by their first color, so two
        ' gradients with the same start color share a key. Any other brush type gets an empty
        ' string.
        If TypeOf Brush Is SolidBrush Then
            Key = "Solid." & DirectCast(Brush, SolidBrush).Color.ToString
        ElseIf TypeOf Brush Is System.Drawing.Drawing2D.LinearGradientBrush Then
            Key = "LinearGradient." & DirectCast(Brush, System.Drawing.Drawing2D.LinearGradientBrush).LinearColors(0).ToString
        End If
        Return Key
    End Function

    ''' <summary>Creates GUID from string</summary>
    ''' <param name="data">The string to represent with a guid</param>
    ''' <returns>The GUID created from string data</returns>
    ''' <see>http://www.codeproject.com/Tips/521001/Convert-Any-String-to-GUID-URL</see>
    Public Shared Function GUIDFromString(ByVal data As String) As Guid
        ' The UTF-16 bytes are hashed with SHA-1, and the 20-byte hash is cut to the 16 bytes a
        ' Guid needs, so the same string always gives the same GUID.
        Dim res As Byte() = Text.Encoding.Unicode.GetBytes(data)
        Using sha1 As New SHA1CryptoServiceProvider()
            res = sha1.ComputeHash(res)
        End Using
        ReDim Preserve res(15)
        Return New Guid(res)
    End Function

    ''' <summary>
    ''' Right and center columns map to Right and Center; the left column and any other value fall
    ''' back to Left.
    ''' </summary>
    Public Shared Function HorizontalAlignment(ContentAlign As System.Drawing.ContentAlignment) As Windows.Forms.HorizontalAlignment
        Select Case ContentAlign
            Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                Return Windows.Forms.HorizontalAlignment.Right
            Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                Return Windows.Forms.HorizontalAlignment.Center
            Case Else
                Return Windows.Forms.HorizontalAlignment.Left
        End Select
    End Function

    Public Shared Function HorizontalPart(ContentAlign As System.Drawing.ContentAlignment) As StringAlignment
        Select Case ContentAlign
            Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                Return StringAlignment.Far
            Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                Return StringAlignment.Center
            Case Else
                Return StringAlignment.Near
        End Select
    End Function

    ''' <summary>
    ''' Reads the row of the alignment: bottom gives Far, middle gives Center, and top or any other
    ''' value gives Near.
    ''' </summary>
    Public Shared Function VerticalPart(ContentAlign As System.Drawing.ContentAlignment) As StringAlignment
        Select Case ContentAlign
            Case ContentAlignment.BottomLeft, ContentAlignment.BottomCenter, ContentAlignment.BottomRight
                Return StringAlignment.Far
            Case ContentAlignment.MiddleLeft, ContentAlignment.MiddleCenter, ContentAlignment.MiddleRight
                Return StringAlignment.Center
            Case Else
                Return StringAlignment.Near
        End Select
    End Function
End Class
