' Holds a fixed-size bank of wave slots, each a DWGSWaveForm, and exposes it as an IGroup. A bank
' is built empty, or from a dwgsbank XML element whose size attribute fixes the slot count and
' whose children fill the slots in order. SetWave and the Add overloads change a slot's source,
' and Add uses the first free slot. Slot changes are re-raised as GroupItemsChanged. Save writes
' the element shape that the XML constructor reads.
Imports System.Xml

Public Class DWGSBank
    Inherits DWGSElementAbstract
    Implements IGroup

#Region "Members"
    Private muGuid As Guid
    Private msName As String
    Private miSize As Integer
    Private ReadOnly moWaves() As DWGSWaveForm
#End Region

#Region "Constructors"

    ''' <summary>
    ''' Accepts either the element itself or a document whose first child is the element. The
    ''' defaults passed for missing attributes are a new GUID, an empty name and zero slots.
    ''' </summary>
    Public Sub New(node As XmlNode, Parent As DWGSElementAbstract)
        MyBase.New(Parent)
        Dim iC As Integer = 0

        If TypeOf node Is XmlDocument Then
            ' Node was the document not the node we desired!
            node = node.FirstChild
        End If

        muGuid = XMLHelper.ToGUID(node, "guid", Guid.NewGuid)
        msName = XMLHelper.ToString(node, "name", "")
        miSize = XMLHelper.ToInt(node, "size", 0)

        ReDim moWaves(0 To miSize - 1)

        For Each mynode As XmlNode In node.ChildNodes


            ' Each child is read as a wave source, and one that LoadWave cannot read becomes the
            ' shared empty sample so the slot is still filled.
            Dim sourcewave As WaveAbstract = WaveAbstract.LoadWave(mynode)

            If sourcewave Is Nothing Then
                sourcewave = WaveSample.EMPTY
            End If

            ' The xname attribute carries the slot's own display name, which Save writes; without
            ' it the source wave's name is used.
            Dim sName As String = XMLHelper.ToString(mynode, "xname", sourcewave.Name)
            moWaves(iC) = New DWGSWaveForm(sName, sourcewave, Me)

            AddHandler moWaves(iC).ItemChanged, AddressOf _ItemChanged

            iC += 1
        Next

        ' Pads the slots past the last child with empty wave forms, so every index below the size
        ' holds a form; e.g. size 8 with 3 children leaves slots 3 to 7 empty.
        For iC = 0 To miSize - 1
            If moWaves(iC) Is Nothing Then
                moWaves(iC) = New DWGSWaveForm(WaveSample.EMPTY, Me)
            End If
        Next
    End Sub

    Public Sub New(Parent As DWGSElementAbstract)
        MyBase.New(Parent)

        muGuid = Guid.NewGuid
        msName = "Empty Bank"
        miSize = 8
        ReDim moWaves(0 To miSize - 1)
        For iC = 0 To miSize - 1
            moWaves(iC) = New DWGSWaveForm(WaveSample.EMPTY, Me)
            AddHandler moWaves(iC).ItemChanged, AddressOf _ItemChanged
        Next
    End Sub


    ''' <summary>
    ''' Builds Size empty slots; DWGSROM uses this for each bank of its format, and Clone uses it
    ''' for the copy.
    ''' </summary>
    Public Sub New(Name As String, Size As Integer, Parent As DWGSElementAbstract)
        MyBase.New(Parent)

        muGuid = Guid.NewGuid
        msName = Name
        miSize = Size
        ReDim moWaves(0 To miSize - 1)
        For iC = 0 To miSize - 1
            moWaves(iC) = New DWGSWaveForm(WaveSample.EMPTY, Me)
            AddHandler moWaves(iC).ItemChanged, AddressOf _ItemChanged
        Next
    End Sub

#End Region

#Region "Properties"

    Public ReadOnly Property GUID As Guid Implements IGroupItem.GUID
        Get
            Return muGuid
        End Get
    End Property

    Public Property Name As String Implements IGroupItem.Name
        Get
            Return msName
        End Get
        Set(value As String)
            If value Is Nothing Then
                msName = "Empty Bank"
            Else
                msName = value
            End If
            ' This is the only place the bank raises its own ItemChanged. Slot changes surface as
            ' GroupItemsChanged instead, so a listener on ItemChanged, such as the owning ROM,
            ' hears only renames.
            RaiseEvent ItemChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Public ReadOnly Property FriendlyTypeName As String Implements IGroupItem.FriendlyTypeName
        Get
            Return "DWGS Wave Bank"
        End Get
    End Property

    Public ReadOnly Property CanSetName As Boolean Implements IGroupItem.CanSetName
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property Count As Integer Implements IGroup.Count
        Get
            Return miSize
        End Get
    End Property

    Default Public ReadOnly Property Wave(Index As Integer) As DWGSWaveForm
        Get
            If Index >= 0 And Index < miSize Then
                Return moWaves(Index)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private ReadOnly Property Item(Index As Integer) As IGroupItem Implements IGroup.Item
        Get
            ' IGroup.Item is one-based: Item(1) maps to Wave(0) and Item(Count) maps to the last
            ' slot.
            Return Wave(Index - 1)
        End Get
    End Property

#End Region

#Region "Functions"

    Public Function NextFreeSlot() As Integer
        Return NextFreeSlot(0)
    End Function

    ''' <summary>
    ''' A slot counts as free if it is Nothing or holds a wave equal to WaveSample.EMPTY (the same
    ''' GUID, as in a ROM loaded from its file). Returns -1 when no slot from StartIndex on is free.
    ''' </summary>
    Public Function NextFreeSlot(StartIndex As Integer) As Integer
        For i = StartIndex To miSize - 1
            If moWaves(i) Is Nothing Then
                Return i
            ElseIf moWaves(i).Source.Equals(WaveSample.EMPTY) Then
                Return i
            End If
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Replaces only the slot's Source, so the slot keeps its wave form and display name. Given a
    ''' DWGSWaveForm, its source is taken, not the form itself. Returns False, with no event, for an
    ''' index outside the bank or for any other item type.
    ''' </summary>
    Public Function SetWave(Index As Integer, Item As IGroupItem) As Boolean
        If Index >= 0 And Index < miSize Then

            If TypeOf Item Is WaveAbstract Then
                moWaves(Index).Source = DirectCast(Item, WaveAbstract)
                RaiseEvent GroupItemsChanged(Me, New IGroup.GroupItemChangedEventArgs(moWaves(Index), IGroup.GroupItemChangedEventArgs.GroupItemChangeType.ItemChanged))
                Return True
            ElseIf TypeOf Item Is DWGSWaveForm Then
                moWaves(Index).Source = DirectCast(Item, DWGSWaveForm).Source
                RaiseEvent GroupItemsChanged(Me, New IGroup.GroupItemChangedEventArgs(moWaves(Index), IGroup.GroupItemChangedEventArgs.GroupItemChangeType.ItemChanged))
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns False for any other item type and, through the overloads, when no slot is free.
    ''' </summary>
    Public Function Add(item As IGroupItem) As Boolean
        If TypeOf item Is WaveAbstract Then
            Return Add(DirectCast(item, WaveAbstract))
        ElseIf TypeOf item Is DWGSWaveForm Then
            Return Add(DirectCast(item, DWGSWaveForm))
        Else
            Return False
        End If
    End Function

    Public Function Add(Wave As WaveAbstract) As Boolean
        Dim myslot As Integer = NextFreeSlot()
        If myslot >= 0 Then
            SetWave(myslot, Wave)
            Return True
        Else
            Return False
        End If
    End Function


    Public Function Add(Wave As DWGSWaveForm) As Boolean
        Dim myslot As Integer = NextFreeSlot()
        If myslot >= 0 Then
            SetWave(myslot, Wave)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Writes a standalone file named by the GUID, so saving again overwrites it.
    ''' </summary>
    Public Sub Save()
        Dim doc As New XmlDocument()
        Save(doc)
        doc.Save(Library.WaveBankPath & muGuid.ToString & ".xml")
    End Sub

    ''' <summary>
    ''' The element is created from the owning document and appended to the given node, so the same
    ''' method serves a fresh document and a ROM element.
    ''' </summary>
    Public Sub Save(parentnode As XmlNode)
        'parentnode is the has an OwnerDocument or it is actually the document...
        Dim mynode As XmlElement
        If TypeOf parentnode Is XmlDocument Then
            mynode = DirectCast(parentnode, XmlDocument).CreateElement("dwgsbank")
        Else
            mynode = parentnode.OwnerDocument.CreateElement("dwgsbank")
        End If

        mynode.SetAttribute("guid", muGuid.ToString)
        mynode.SetAttribute("name", msName)
        mynode.SetAttribute("size", miSize.ToString)
        'Specific waves right now are never saved. So we just save the source.
        'These are added to the Bank so they are stored in the bank, not the library
        For Each wave As DWGSWaveForm In moWaves
            ' SaveTo must append the source's element as the last child of mynode, because the
            ' next line tags that last child with the slot's name for the XML constructor to read
            ' back.
            wave.Source.SaveTo(mynode)
            DirectCast(mynode.LastChild, XmlElement).SetAttribute("xname", wave.Name)
        Next
        parentnode.AppendChild(mynode)
    End Sub


    Private Function GetFirstWave() As WaveAbstract
        For iC = 0 To miSize - 1
            If moWaves(iC) IsNot Nothing Then
                Return moWaves(iC).Source
            End If
        Next
        Return Nothing
    End Function

    Public Function GetIcon(Width As Integer, Height As Integer, ForeGroundBrush As Brush) As Bitmap Implements IGroupItem.GetIcon
        Dim bmp As New Bitmap(Width, Height)
        Dim g As Graphics = Graphics.FromImage(bmp)


        ' Each slot gets an equal share of the width minus a 2-pixel gap. E.g. Width 100 with 8
        ' slots gives a 12.5-pixel step and a 10.5-pixel icon, which CInt rounds to 10.
        Dim BWidth As Single = Width / Count - 2
        Dim X As Single = 0
        ' Gray is the background so that MakeTransparent below turns the gaps, and any gray the
        ' wave icons draw, transparent.
        g.Clear(Color.Gray)

        For Each Wave As DWGSWaveForm In Me
            g.DrawImage(Wave.Source.GetIcon(CInt(BWidth), Height, ForeGroundBrush), New Point(CInt(X), 0))
            X += BWidth + 2
        Next

        bmp.MakeTransparent(Color.Gray)
        g.Dispose()
        Return bmp
    End Function


    Public Function GetItemEnumerator() As System.Collections.Generic.IEnumerator(Of IGroupItem) Implements System.Collections.Generic.IEnumerable(Of IGroupItem).GetEnumerator
        Return New GroupEnumerator(Me)
    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return New GroupEnumerator(Me)
    End Function


#End Region

#Region "Events"

    Private Sub _ItemChanged(sender As IGroupItem, e As EventArgs)
        RaiseEvent GroupItemsChanged(Me, New IGroup.GroupItemChangedEventArgs(sender, IGroup.GroupItemChangedEventArgs.GroupItemChangeType.ItemChanged))
    End Sub

    Public Event ItemChanged(sender As IGroupItem, e As EventArgs) Implements IGroupItem.ItemChanged
    Public Event GroupItemsChanged(sender As IGroup, e As IGroup.GroupItemChangedEventArgs) Implements IGroup.GroupItemsChanged

#End Region

#Region "Utility"

    ''' <summary>
    ''' The copy has a fresh GUID from the constructor and no parent, and it matches this bank slot
    ''' by slot in source and display name.
    ''' </summary>
    Public Function Clone() As DWGSBank
        Dim Result As New DWGSBank(msName, miSize, Nothing)
        For n As Integer = 0 To miSize - 1
            Result.Wave(n).Source = Wave(n).Source
            Result.Wave(n).Name = Wave(n).Name
        Next
        Return Result
    End Function

#End Region
End Class
