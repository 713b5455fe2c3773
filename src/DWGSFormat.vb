''' <summary>
''' Defines the fixed set of wave ROM layouts: bank count and size, default bank names, cheat-sheet
''' style and the export files each layout produces. Instances are created only through the private
''' constructors in the shared list. Code gets them through ByName or DefaultFormat, and DWGSROM
''' reads them to size its banks and drive Export.
''' </summary>
Public Class DWGSFormat

#Region "Members"

	Private ReadOnly msDefaultBankNames() As String

#End Region

#Region "Instances and Factory"

	''' <summary>
	''' Create a complete list of all instances
	''' </summary>
	''' <remarks>Makes it easier to do loops and so on</remarks>
	Public Shared ReadOnly Property All As List(Of DWGSFormat)
		Get
			Return sAll
		End Get
	End Property

	''' <summary>
	''' The first entry is DefaultFormat. In the DWLUTION entry each file takes four consecutive
	''' slots from every bank: with bank size 8, 30B gets indices 0-3, 8-11 and so on, which are
	''' slots 0 to 3 of all eight banks, and 29B gets slots 4 to 7.
	''' </summary>
	Private Shared ReadOnly sAll As New List(Of DWGSFormat) From {
		New DWGSFormat("DW6000", My.Resources.ROMType_DW6K, CheatSheetFormat.DW6K, 1, 8, New DWGSExportFile("30", 8, 0, 1, 2, 3),
					   New DWGSExportFile("29", 8, 4, 5, 6, 7)),
		New DWGSFormat("DW8000", My.Resources.ROMType_DW8K, CheatSheetFormat.DW8K, 2, 8, New String() {"Lower", "Upper"}, New DWGSExportFile("T70", 8, 0, 1, 2, 3),
					   New DWGSExportFile("T71", 8, 4, 5, 6, 7), New DWGSExportFile("CB4", 8, 8, 9, 10, 11),
					   New DWGSExportFile("CB5", 8, 12, 13, 14, 15)),
		New DWGSFormat("DWLUTION 1.0", My.Resources.ROMType_DWL, CheatSheetFormat.DWL, 8, 8, New DWGSExportFile("30B", 8, 0, 1, 2, 3, 8, 9, 10, 11, 16, 17, 18, 19, 24, 25, 26, 27, 32, 33, 34, 35, 40, 41,
					   42, 43, 48, 49, 50, 51, 56, 57, 58, 59), New DWGSExportFile("29B", 8, 4, 5, 6, 7, 12, 13, 14, 15, 20, 21, 22, 23, 28, 29, 30, 31, 36, 37, 38, 39, 44, 45, 46, 47, 52, 53, 54, 55, 60, 61, 62, 63))
	}
	''' <summary>
	''' Provides a way to query for the format to be used.
	''' </summary>
	''' <param name="name">The name of the format to be used.</param>
	''' <returns>A DWGSFormat instance based on the name that was requested.</returns>
	Public Shared Function ByName(name As String) As DWGSFormat
		' Matches case-insensitively by lowering both names, and returns Nothing when no format
		' has that name.
		For Each fm In All
			If fm.Name.ToLower = name.ToLower Then
				Return fm
			End If
		Next
		Return Nothing
	End Function

	Public Shared ReadOnly Property DefaultFormat As DWGSFormat
		Get
			Return All(0)
		End Get
	End Property


#End Region

#Region "Constructors"

	Private Sub New(Name As String, Icon As Bitmap, Format As CheatSheetFormat, BankCount As Integer, BankSize As Integer, ParamArray Files() As DWGSExportFile)
		_Name = Name
		_Icon = Icon
		_BankCount = BankCount
		_BankSize = BankSize
		_CheatSheetFormat = Format
		'Default the Bank Names
		ReDim msDefaultBankNames(0 To BankCount - 1)
		' Labels are one-based: index 0 gets "Bank 1", because + binds tighter than &.
		For i = 0 To BankCount - 1
			msDefaultBankNames(i) = "Bank " & i + 1
		Next
		_Files = Files
	End Sub

	Private Sub New(Name As String, Icon As Bitmap, Format As CheatSheetFormat, BankCount As Integer, BankSize As Integer, DefaultBankNames() As String, ParamArray Files() As DWGSExportFile)
		_Name = Name
		_Icon = Icon
		_BankCount = BankCount
		_BankSize = BankSize
		_CheatSheetFormat = Format
		msDefaultBankNames = DefaultBankNames
		' Resizes the given names to exactly BankCount, dropping extras or padding with Nothing,
		' so DefaultBankName's index check matches the array length.
		ReDim Preserve msDefaultBankNames(0 To BankCount - 1)
		_Files = Files
	End Sub

#End Region

#Region "Properties"


	Public ReadOnly Property CheatSheetFormat As CheatSheetFormat
		Get
			Return _CheatSheetFormat
		End Get
	End Property


	Public ReadOnly Property Name As String
		Get
			Return _Name
		End Get
	End Property

	Public ReadOnly Property Icon As Bitmap
		Get
			Return _Icon
		End Get
	End Property

	Public ReadOnly Property BankCount As Integer
		Get
			Return _BankCount
		End Get
	End Property

	Public ReadOnly Property BankSize As Integer
		Get
			Return _BankSize
		End Get
	End Property

	''' <summary>
	''' DWGSROM uses this indexer to name new banks; an index outside 0 to BankCount - 1 returns an
	''' empty string.
	''' </summary>
	Default Public ReadOnly Property DefaultBankName(Index As Integer) As String
		Get
			If Index < 0 Or Index >= BankCount Then
				Return ""
			Else
				Return msDefaultBankNames(Index)
			End If
		End Get
	End Property

	Public ReadOnly Property Files As DWGSExportFile()
		Get
			Return _Files
		End Get
	End Property

	Private ReadOnly _CheatSheetFormat As CheatSheetFormat
	Private ReadOnly _Name As String
	Private ReadOnly _Icon As Bitmap
	Private ReadOnly _BankCount As Integer
	Private ReadOnly _BankSize As Integer
	Private ReadOnly _Files() As DWGSExportFile


#End Region

End Class
