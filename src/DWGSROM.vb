' Represents a whole wave ROM: a format plus one DWGSBank per bank that format defines, with a
' GUID, a name and change notification. It is built empty for a format or loaded from a dwgsrom
' XML element. Save writes that element to a file named by the GUID, which Reset reads back.
' Export writes the banks' wave data into the format's binary files, and the picture methods hand
' the banks to the format's cheat-sheet renderer.
Imports System.Xml

Public Class DWGSROM
    Inherits DWGSElementAbstract
    Implements IGroupItem

#Region "Members"
    Private muGUID As Guid
    Private moFormat As DWGSFormat
    Private msName As String = "[Untitled]"
    Private moBanks() As DWGSBank


#End Region

#Region "Constructors"

    Public Sub New(node As XmlNode)
        MyBase.New(Nothing)
        Load(node)
    End Sub

    Public Sub New()
        MyBase.New(Nothing)
        muGUID = Guid.NewGuid
        moFormat = DWGSFormat.DefaultFormat
        Init(True)
    End Sub

    Public Sub New(Format As DWGSFormat)
        MyBase.New(Nothing)
        muGUID = Guid.NewGuid
        moFormat = Format
        Init(True)
    End Sub

    ''' <summary>
    ''' Sizes the bank array from the format, so moFormat must be set first. With CreateBanks False
    ''' the slots stay Nothing for Load to fill from XML.
    ''' </summary>
    Private Sub Init(CreateBanks As Boolean)
        ReDim moBanks(0 To moFormat.BankCount - 1)
        If CreateBanks Then
            For i = 0 To moFormat.BankCount - 1
                moBanks(i) = New DWGSBank(moFormat(i), moFormat.BankSize, Me)
                AddHandler moBanks(i).ItemChanged, AddressOf _ItemChanged
            Next
        End If
    End Sub

#End Region

#Region "Properties"
    Public Property Name As String Implements IGroupItem.Name
        Get
            Return msName
        End Get
        Set(value As String)
            msName = value
            RaiseEvent ItemChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public ReadOnly Property FriendlyTypeName As String Implements IGroupItem.FriendlyTypeName
        Get
            Return "DWGS WaveROM"
        End Get
    End Property

    Public ReadOnly Property CanSetName As Boolean Implements IGroupItem.CanSetName
        Get
            Return True
        End Get
    End Property
    Public ReadOnly Property GUID As Guid Implements IGroupItem.GUID
        Get
            Return muGUID
        End Get
    End Property

    Public ReadOnly Property Format As DWGSFormat
        Get
            Return moFormat
        End Get
    End Property

    Default Public ReadOnly Property Bank(Index As Integer) As DWGSBank
        Get
            If Index >= 0 And Index < moFormat.BankCount Then
                Return moBanks(Index)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "Functions"

    ''' <summary>
    ''' Searches the banks in order, so bank 0 fills before bank 1; returns False only when every
    ''' bank is full.
    ''' </summary>
    Public Function Add(wave As WaveAbstract) As Boolean
        For Each bank As DWGSBank In moBanks
            Dim i As Integer = bank.NextFreeSlot
            If i > -1 Then
                bank.SetWave(i, wave)
                Return True
            End If
        Next
        Return False
    End Function

    Public Function NextFreeSlot() As Integer
        Return NextFreeSlot(0)
    End Function

    Public Function NextFreeSlot(StartIndex As Integer) As Integer
        Return -1
    End Function

    Public Sub Save()
        Dim doc As New XmlDocument()
        Dim mynode As XmlElement = doc.CreateElement("dwgsrom")
        mynode.SetAttribute("guid", muGUID.ToString)
        mynode.SetAttribute("format", moFormat.Name)
        mynode.SetAttribute("name", msName)
        doc.AppendChild(mynode)
        ' Each bank appends its dwgsbank element under the root in bank order, which is the order
        ' Load reads them back.
        For Each bank As DWGSBank In moBanks
            bank.Save(mynode)
        Next
        doc.Save(Library.WaveROMPath & muGUID.ToString & ".xml")

    End Sub


    Private Function GetFirstWave() As WaveAbstract
        For Each bank As DWGSBank In moBanks
            For iC = 0 To bank.Count - 1
                If bank(iC) IsNot Nothing Then
                    Return bank(iC).Source
                End If
            Next
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Only the first bank is drawn, so the icon shows that bank's waves.
    ''' </summary>
    Public Function GetIcon(Width As Integer, Height As Integer, ForeGroundBrush As Brush) As Bitmap Implements IGroupItem.GetIcon
        Return moBanks(0).GetIcon(Width, Height, ForeGroundBrush)
    End Function

#End Region

#Region "Events and Subs"

    ''' <summary>
    ''' Re-raises a bank's ItemChanged with the ROM as sender. Banks raise ItemChanged only when
    ''' renamed; wave changes arrive as GroupItemsChanged, which is not subscribed here.
    ''' </summary>
    Private Sub _ItemChanged(sender As IGroupItem, e As EventArgs)
        RaiseEvent ItemChanged(Me, EventArgs.Empty)
    End Sub

    Public Event ItemChanged(sender As IGroupItem, e As EventArgs) Implements IGroupItem.ItemChanged

    ''' <summary>
    ''' Only a ROM held in the library is reloaded, from the file Save wrote; its GUID, format, name
    ''' and banks are replaced from that file.
    ''' </summary>
    Public Sub Reset()
        If Library.GetLib.WaveROMs.Contains(Me) Then
            Dim doc As New XmlDocument()
            doc.Load(Library.WaveROMPath & Me.GUID.ToString & ".xml")
            Load(doc)
        End If
    End Sub

#End Region

#Region "Export"

    Public Sub Export(Folder As String, BaseName As String)
        If Not Folder.EndsWith(IO.Path.DirectorySeparatorChar) Then Folder &= IO.Path.DirectorySeparatorChar
        With Format
            For Each file In .Files
                ' FileMode.Create overwrites an existing file; e.g. BaseName "rom" with DW6000
                ' gives rom_30.bin and rom_29.bin.
                Using fs As New System.IO.FileStream(Folder & BaseName & "_" & file.Suffix & ".bin", IO.FileMode.Create)

                    Dim blocklen As Integer = 8192
                    'Construct the files. We're just writing 0-0, 0-1, 0-2,0-3, 0-4, 0-5, 0-6, 0-7, 1-0 ... 2-3 in order
                    For Each Mapping In file.Mappings
                        ' Each mapping writes one 8192-byte block from the slot's GetBytes, which
                        ' must return at least that many bytes; a DW6000 file of four mappings is
                        ' 32768 bytes.
                        fs.Write(Me(Mapping.Bank)(Mapping.Wave).GetBytes, 0, blocklen)

                    Next
                End Using
            Next
        End With
    End Sub

#End Region

    Public Sub SaveWavePicture(Folder As String, BaseName As String, BankTextColor As Color, BankFont As Font, WaveColor As Color, WaveTextColor As Color, WaveFont As Font, LineColor As Color, BackColor As Color)
        Using oPicture As Bitmap = CreateWavePicture(BankTextColor, BankFont, WaveColor, WaveTextColor, WaveFont, LineColor, BackColor, 300)
            ' Folder is joined as given, unlike in Export, so it must already end with a
            ' separator.
            oPicture.Save(Folder & BaseName & ".png", Imaging.ImageFormat.Png)
        End Using
	End Sub

	Public Function CreateWavePicture(BankTextColor As Color, BankFont As Font, WaveColor As Color, WaveTextColor As Color, WaveFont As Font, LineColor As Color, BackColor As Color, Optional dpi As Integer = 300) As Bitmap
		Return moFormat.CheatSheetFormat.CreateCheatSheet(moBanks, BankTextColor, BankFont, WaveColor, WaveTextColor, WaveFont, LineColor, BackColor, dpi)
    End Function


#Region "Load/Save"

	Private Sub Load(node As XmlNode)
        If TypeOf node Is XmlDocument Then
            ' Node was the document not the node we desired!
            node = node.FirstChild
        End If

        muGUID = XMLHelper.ToGUID(node, "guid", Guid.NewGuid)
        ' Without a format attribute the DW6000 layout is used, and the name match is
        ' case-insensitive.
        moFormat = DWGSFormat.ByName(XMLHelper.ToString(node, "format", "DW6000"))
        msName = XMLHelper.ToString(node, "name", "")

        Init(False)

		Dim bankIndex As Integer = 0
        For Each mynode As XmlNode In node.ChildNodes
            If moBanks(bankIndex) IsNot Nothing Then
                RemoveHandler moBanks(bankIndex).ItemChanged, AddressOf _ItemChanged
            End If
            ' Each child element becomes the next bank, so bankIndex tracks the child position;
            ' e.g. the third dwgsbank child fills bank 2.
            moBanks(bankIndex) = New DWGSBank(mynode, Me)
            AddHandler moBanks(bankIndex).ItemChanged, AddressOf _ItemChanged
            bankIndex += 1
        Next

	End Sub


#End Region
End Class
