' Renders a printable grid of waveform thumbnails into a bitmap sized by page inches times dpi.
' Each instance is a fixed layout: page size, grid, numbering style and optional bank header rows.
' The private constructor limits layouts to the shared fields at the end. CreateCheatSheet walks
' the grid row by row, using getWave to find each cell's wave and getWaveNumber to label it. The
' caller owns the returned bitmap.
Imports System.Drawing.Imaging
Imports System.ComponentModel

Public Class CheatSheetFormat
    ''' <summary>
    ''' Absolute counts waves across the whole sheet; BankAndNumber restarts at 1 in each bank.
    ''' </summary>
    Public Enum IndexType
        Absolute
        BankAndNumber
    End Enum

    Private _Width As Single
    Private _Height As Single
    Private _Columns As Integer
    Private _Rows As Integer
    Private _Indexing As IndexType
    Private _ShowBankName As Boolean

    Private Sub New(Width As Single, Height As Single, Columns As Integer, Rows As Integer, Indexing As IndexType, ShowBankName As Boolean)
        _Width = Width
        _Height = Height
        _Columns = Columns
        _Rows = Rows
        _Indexing = Indexing
        _ShowBankName = ShowBankName
    End Sub

    Public ReadOnly Property Width As Single
        Get
            Return _Width
        End Get
    End Property

    Public ReadOnly Property Height As Single
        Get
            Return _Height
        End Get
    End Property

    Public ReadOnly Property Columns As Integer
        Get
            Return _Columns
        End Get
    End Property

    Public ReadOnly Property Rows As Integer
        Get
            Return _Rows
        End Get
    End Property

    Public ReadOnly Property Indexing As IndexType
        Get
            Return _Indexing
        End Get
    End Property

    Public ReadOnly Property ShowBankName As Boolean
        Get
            Return _ShowBankName
        End Get
    End Property

    ''' <summary>
    ''' Reads the grid as one running index split into banks of Banks(0).Count waves. With 8 columns
    ''' and 8 waves per bank, row 2, column 3 is position 19, bank 2, wave 3. Any exception, such as
    ''' a position past the last bank, returns Nothing and leaves the cell blank.
    ''' </summary>
    Private Function getWave(Banks() As DWGSBank, Row As Integer, Column As Integer) As DWGSWaveForm
        Try
            Dim WavePos As Integer = Row * Columns + Column
            Dim BankId As Integer = WavePos \ Banks(0).Count
            Dim WaveId As Integer = WavePos Mod Banks(0).Count
            Return Banks(BankId)(WaveId)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Uses the same running index as getWave. In that example, Absolute gives "20" and
    ''' BankAndNumber gives "4".
    ''' </summary>
    Private Function getWaveNumber(Banks() As DWGSBank, Row As Integer, Column As Integer) As String
        Try
            Dim WavePos As Integer = Row * Columns + Column
            Dim WaveId As Integer = WavePos Mod Banks(0).Count
            If Indexing = CheatSheetFormat.IndexType.Absolute Then Return (WavePos + 1).ToString
            Return (WaveId + 1).ToString
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Width and Height are in inches, so DWL at 300 dpi gives a 1134 by 1290 pixel page. The fonts
    ''' passed in stay with the caller.
    ''' </summary>
    Public Function CreateCheatSheet(Banks() As DWGSBank, BankTextColor As Color, BankFont As Font, WaveColor As Color, WaveTextColor As Color, WaveFont As Font, LineColor As Color, BackColor As Color, Optional dpi As Integer = 300) As Bitmap
        'A4 = 8.27 x 11.7 in
        Dim PageHeight As Integer = CInt(Height * dpi)
        Dim PageWidth As Integer = CInt(Width * dpi)
        Dim StringFormatBank As New StringFormat(StringFormatFlags.NoWrap) With {.Trimming = StringTrimming.EllipsisCharacter, .LineAlignment = StringAlignment.Center, .Alignment = StringAlignment.Near}
        Dim StringFormatWave As New StringFormat(StringFormatFlags.NoWrap) With {.Trimming = StringTrimming.EllipsisCharacter, .LineAlignment = StringAlignment.Near, .Alignment = StringAlignment.Near}
        Dim FontBrushBank As New SolidBrush(BankTextColor)
        Dim FontBrushNumber As New SolidBrush(WaveTextColor)
        ' A half-transparent background behind each label keeps the text readable over the icon.
        Dim TextBrush As New SolidBrush(Color.FromArgb(128, BackColor))
        Dim LineBrush As New SolidBrush(LineColor)
        Dim LinePen As New Pen(LineBrush)

        Dim bmpTarget As New Bitmap(PageWidth, PageHeight)
        Dim g As Graphics = Graphics.FromImage(bmpTarget)
        g.Clear(BackColor)
        Dim CellWidth As Integer = PageWidth \ Columns
        Dim CellHeight As Integer = PageHeight \ Rows


        Dim AdditionalHeight As Integer = 0
        Dim YPosition As Integer
        If ShowBankName Then
            ' A fifth of each row becomes the bank header strip. For DWL at 300 dpi, 1290\8 = 161,
            ' giving a header of 32 and a cell of 129.
            AdditionalHeight = CellHeight \ 5
            CellHeight -= AdditionalHeight
        End If
        YPosition = 0

        For iRow As Integer = 0 To Rows - 1
            If ShowBankName Then
                Dim BankRect As New Rectangle(0, YPosition, PageWidth, AdditionalHeight)
                g.DrawRectangle(LinePen, BankRect)
                ' The header shows the bank at the row's index, numbered from 0.
                g.DrawString(iRow & ": " & Banks(iRow).Name, BankFont, FontBrushBank, BankRect, StringFormatBank)
                YPosition += AdditionalHeight
            End If
            Dim WidthLeft As Integer = PageWidth
            Dim XPosition As Integer = 0
            For iColumn As Integer = 0 To Columns - 1
                ' Dividing what is left by the columns still to draw spreads the rounding
                ' remainder, so the cells fill the width exactly. For 1134 pixels over 8 columns
                ' this gives 141, 141, then six of 142.
                CellWidth = WidthLeft \ (Columns - iColumn)
                WidthLeft -= CellWidth
                Dim WaveForm As DWGSWaveForm = getWave(Banks, iRow, iColumn)
                Dim CellRectangle As New Rectangle(XPosition, YPosition, CellWidth, CellHeight)
                g.DrawRectangle(LinePen, CellRectangle)
                ' A 2-pixel inset keeps the icon and label off the grid line; the icon size
                ' requested below matches this inset.
                CellRectangle.Inflate(-2, -2)
                If WaveForm IsNot Nothing Then
                    Dim WaveBrush As New SolidBrush(WaveColor)
                    Dim Image As Bitmap = WaveForm.GetIcon(CellWidth - 4, CellHeight - 4, WaveBrush)
                    Dim Text As String = getWaveNumber(Banks, iRow, iColumn) & ": " & WaveForm.Name
                    g.DrawImage(Image, CellRectangle)
                    Image.Dispose()
                    WaveBrush.Dispose()
                    Dim TextSize As SizeF = g.MeasureString(Text, WaveFont, CellRectangle.Width, StringFormatWave)
                    Dim TextRectangle As New Rectangle(CellRectangle.Left, CellRectangle.Top, CInt(TextSize.Width) + 1, CInt(TextSize.Height) + 1)
                    g.FillRectangle(TextBrush, TextRectangle)
                    g.DrawString(Text, WaveFont, FontBrushNumber, TextRectangle, StringFormatWave)
                End If
                XPosition += CellWidth
            Next
            YPosition += CellHeight
        Next

        g.Dispose()
        ' The bitmap is the only drawing object created here that is left undisposed.
        For Each oTool As IDisposable In New IDisposable() {StringFormatBank, StringFormatWave, FontBrushBank, FontBrushNumber, TextBrush, LinePen, LineBrush}
            oTool.Dispose()
        Next
        Return bmpTarget
    End Function

    Public Shared DW6K As New CheatSheetFormat(3.78F, 4.3F, 1, 8, IndexType.BankAndNumber, False)
    ''' <summary>
    ''' This is a single 16-wave strip numbered across the whole sheet. The other two layouts number
    ''' per bank, and only DWL adds headers.
    ''' </summary>
    Public Shared DW8K As New CheatSheetFormat(15, 1, 16, 1, IndexType.Absolute, False)
    Public Shared DWL As New CheatSheetFormat(3.78F, 4.3F, 8, 8, IndexType.BankAndNumber, True)
End Class
