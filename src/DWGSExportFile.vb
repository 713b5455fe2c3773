''' <summary>
''' Describes one output file of an export: a file-name suffix and the ordered list of bank and slot
''' positions whose wave data fill it. Each position is given as a flat wave index and split by bank
''' size.
''' </summary>
Public Class DWGSExportFile

#Region "Members"

    Private mlMappings As New List(Of DWGSExportMapping)
    Private _Suffix As String

#End Region

#Region "Constructors"

    Public Sub New(Suffix As String, BankSize As Integer, ParamArray Waves() As Integer)
        _Suffix = Suffix

        ' Mappings keep the argument order, which is the order in which DWGSROM.Export writes the
        ' blocks.
        For Each WaveIndex In Waves
            mlMappings.Add(New DWGSExportMapping(BankSize, WaveIndex))
        Next
    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property Suffix As String
        Get
            Return _Suffix
        End Get
    End Property

    Public ReadOnly Property Mappings As List(Of DWGSExportMapping)
        Get
            Return mlMappings
        End Get
    End Property

#End Region

#Region "Classes"

    ''' <summary>
    ''' This class simply holds the mapping of a wave index to the Bank/Wave
    ''' </summary>
    Public Class DWGSExportMapping

#Region "Members"

        Private _Bank As Integer
        Private _Wave As Integer

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Converts a flat index to a bank and slot: with BankSize 8, WaveIndex 11 gives bank 1,
        ''' slot 3, and index 7 gives bank 0, slot 7.
        ''' </summary>
        Public Sub New(BankSize As Integer, WaveIndex As Integer)
            _Bank = WaveIndex \ BankSize
            _Wave = WaveIndex Mod BankSize
        End Sub

#End Region

#Region "Properties"

		Public ReadOnly Property Bank As Integer
			Get
				Return _Bank
			End Get
		End Property

		Public ReadOnly Property Wave As Integer
			Get
				Return _Wave
			End Get
		End Property

#End Region
	End Class

#End Region
End Class
