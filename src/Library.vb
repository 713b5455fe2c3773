''' <summary>
''' The one library of waves, banks and ROMs, kept as XML files in the user's folders. Enumerating
''' it yields its wave categories, one per wave type.
''' </summary>
Public Class Library
    Implements IEnumerable(Of LibraryCategory)

    Private Shared moLibrary As Library

    Private ReadOnly mcCategories As New List(Of LibraryCategory)
    Private ReadOnly moWaveBanks As LibraryBanks
    Private ReadOnly moWaveROMs As LibraryROMs

    ''' <summary>
    ''' Builds the library from its folders on the first call. A file that cannot be read is
    ''' skipped.
    ''' </summary>
    Public Shared Function GetLib() As Library
        If moLibrary Is Nothing Then moLibrary = New Library
        Return moLibrary
    End Function

    Private Sub New()
        mcCategories.Add(New LibraryCategory("Basic Waveforms", GetType(WaveBasic), Icon.FromHandle(My.Resources.WaveType_Basic.GetHicon)))
        mcCategories.Add(New LibraryCategory("Samples", GetType(WaveSample), Icon.FromHandle(My.Resources.WaveType_Sample.GetHicon)))
        mcCategories.Add(New LibraryCategory("Complex Waveforms", GetType(WaveSum), Icon.FromHandle(My.Resources.WaveType_Sum.GetHicon)))
        mcCategories.Add(New LibraryCategory("Noise", GetType(WaveNoise), Icon.FromHandle(My.Resources.WaveType_Noise.GetHicon)))
        mcCategories.Add(New LibraryCategory("Transformations", GetType(WaveTransform), Icon.FromHandle(My.Resources.WaveType_Transform.GetHicon)))

        ' The basic waves are always there, and their files are written once, so Reset can read
        ' them back.
        For Each eForm As WaveBasic.Waveform In [Enum].GetValues(GetType(WaveBasic.Waveform))
            Dim oBasic As New WaveBasic(eForm)
            Add(oBasic)
            If Not IO.File.Exists(WaveFormPath & oBasic.GUID.ToString & ".xml") Then oBasic.Save()
        Next

        For Each sFile As String In IO.Directory.GetFiles(WaveFormPath)
            Try
                Dim oWave As WaveAbstract = WaveAbstract.LoadWave(sFile)
                If oWave IsNot Nothing AndAlso Not Contains(oWave) Then Add(oWave)
            Catch ex As Exception
            End Try
        Next

        moWaveBanks = New LibraryBanks
        moWaveROMs = New LibraryROMs
    End Sub

#Region "Folders"
    Public Shared ReadOnly Property WaveFormPath As String
        Get
            Return Folder("WaveForms")
        End Get
    End Property

    Public Shared ReadOnly Property WaveBankPath As String
        Get
            Return Folder("WaveBanks")
        End Get
    End Property

    Public Shared ReadOnly Property WaveROMPath As String
        Get
            Return Folder("WaveROMs")
        End Get
    End Property

    Public Shared ReadOnly Property ExportPath As String
        Get
            Return Folder("Export")
        End Get
    End Property

    ''' <summary>
    ''' The folder of that name in the user's local application data, created if missing, with a
    ''' trailing separator so callers can append a file name.
    ''' </summary>
    Private Shared Function Folder(Name As String) As String
        Dim sPath As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "JALVANO", Name) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(sPath)
        Return sPath
    End Function
#End Region

    Public ReadOnly Property WaveBanks As LibraryBanks
        Get
            Return moWaveBanks
        End Get
    End Property

    Public ReadOnly Property WaveROMs As LibraryROMs
        Get
            Return moWaveROMs
        End Get
    End Property

    ''' <summary>
    ''' A ROM slot stands for its source wave; a wave belongs to the category of its type.
    ''' </summary>
    Public Function Contains(Item As IGroupItem) As Boolean
        If TypeOf Item Is DWGSWaveForm Then Item = DirectCast(Item, DWGSWaveForm).Source
        If TypeOf Item Is WaveAbstract Then
            Dim oCategory As LibraryCategory = CategoryOf(DirectCast(Item, WaveAbstract))
            Return oCategory IsNot Nothing AndAlso oCategory.Contains(DirectCast(Item, WaveAbstract))
        ElseIf TypeOf Item Is DWGSBank Then
            Return moWaveBanks.Contains(Item)
        ElseIf TypeOf Item Is DWGSROM Then
            Return moWaveROMs.Contains(DirectCast(Item, DWGSROM))
        End If
        Return False
    End Function

    ''' <summary>
    ''' Adds the item itself: callers save it, and clone it first where they need a copy.
    ''' </summary>
    Public Sub Add(Item As IGroupItem)
        If TypeOf Item Is DWGSWaveForm Then Item = DirectCast(Item, DWGSWaveForm).Source
        If TypeOf Item Is WaveAbstract Then
            CategoryOf(DirectCast(Item, WaveAbstract)).Add(DirectCast(Item, WaveAbstract))
        ElseIf TypeOf Item Is DWGSBank Then
            moWaveBanks.Add(Item)
        ElseIf TypeOf Item Is DWGSROM Then
            moWaveROMs.Add(DirectCast(Item, DWGSROM))
        End If
    End Sub

    ''' <summary>
    ''' Removes the item and deletes its file.
    ''' </summary>
    Public Sub Remove(Item As IGroupItem)
        If TypeOf Item Is DWGSWaveForm Then Item = DirectCast(Item, DWGSWaveForm).Source
        If TypeOf Item Is WaveAbstract Then
            CategoryOf(DirectCast(Item, WaveAbstract)).Remove(DirectCast(Item, WaveAbstract))
        ElseIf TypeOf Item Is DWGSBank Then
            moWaveBanks.Remove(DirectCast(Item, DWGSBank))
        ElseIf TypeOf Item Is DWGSROM Then
            moWaveROMs.Remove(DirectCast(Item, DWGSROM))
        End If
    End Sub

    Private Function CategoryOf(Wave As WaveAbstract) As LibraryCategory
        Return mcCategories.Find(Function(oCategory) oCategory.ContentType Is Wave.GetType)
    End Function

    Public Function GetEnumerator() As IEnumerator(Of LibraryCategory) Implements IEnumerable(Of LibraryCategory).GetEnumerator
        Return mcCategories.GetEnumerator
    End Function

    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function
End Class
