' A Windows Forms editor for one DWGS wave ROM, whose banks are shown as groups in a list and
' whose selected waveform's octave waves are shown in a second list. Changes from bank events, the
' name box and the smoothing box all go through SetChanged, which holds the dirty flag, the Save
' button and the title. Saving writes the name back, saves the ROM and adds it to the library. The
' form reports the wave under the cursor to its container through ActiveWaveChanged, from either
' list. Bank event handlers are attached when the ROM is shown and detached when the form closes.
Option Strict On
Option Explicit On
Option Infer Off
Imports vb = Microsoft.VisualBasic
Public Class frmWaveROM
    Implements IWaveContainerForm
    ''' <summary>
    ''' The ROM being edited; either built fresh from a format or passed in, and it stays referenced
    ''' by others after the form closes.
    ''' </summary>
    Private moWaveROM As DWGSROM
    ''' <summary>
    ''' Dirty flag; written only through SetChanged so the Save button and title stay in step with
    ''' it.
    ''' </summary>
    Private mbChanged As Boolean
    ''' <summary>
    ''' Either a waveform's source from the bank list or a wave picked in the octave list, whichever
    ''' was selected last.
    ''' </summary>
    Private moSelectedWave As WaveAbstract
    ''' <summary>
    ''' Placeholder group shown in the octave list when no waveform is selected, so the list never
    ''' has zero groups.
    ''' </summary>
    Private mcEmptyOctave As New CollectionWave("DWGS Octave Data")

    Public Event ActiveWaveChanged As IWaveContainerForm.ActiveWaveChangedEventHandler Implements IWaveContainerForm.ActiveWaveChanged

    Public Sub New(Format As DWGSFormat)
        InitializeComponent()

        moWaveROM = New DWGSROM(Format)
        ' Setting the name box fires TextChanged, which marks the form dirty, so SetChanged(False)
        ' has to come after this call.
        ShowWaveROM()
        SetChanged(False)
        SetOctaveData(Nothing)
    End Sub
    Public Sub New(WaveROM As DWGSROM)
        InitializeComponent()

        moWaveROM = WaveROM
        ShowWaveROM()
        SetChanged(False)
        SetOctaveData(Nothing)
    End Sub
    Public ReadOnly Property ActiveWave As WaveAbstract Implements IWaveContainerForm.ActiveWave
        Get
            Return Me.moSelectedWave
        End Get
    End Property
    Public ReadOnly Property WaveROM As DWGSROM
        Get
            Return Me.moWaveROM
        End Get
    End Property
    Private Sub BankView_BankNameChanged(sender As Object, e As EventArgs)
        SetChanged(True)
    End Sub
    Private Sub BankView_BankChanged(sender As Object, e As EventArgs)
        SetChanged(True)
    End Sub
    ''' <summary>
    ''' Adds every bank in the format's BankCount as a group and subscribes to its item and
    ''' membership changes, so edits inside a bank mark the form dirty.
    ''' </summary>
    Private Sub ShowWaveROM()
        Me.txtWaveROMName.Text = Me.moWaveROM.Name
        ' The window icon is built from the format's bitmap icon through its handle.
        Me.Icon = Icon.FromHandle(Me.moWaveROM.Format.Icon.GetHicon())
        Me.Text = "Edit WaveROM - " & Me.moWaveROM.Name
        For piIndex As Integer = 0 To Me.moWaveROM.Format.BankCount - 1
            Me.glBanks.Groups.Add(Me.moWaveROM(piIndex))
            AddHandler Me.moWaveROM(piIndex).ItemChanged, AddressOf _BankChanged
            AddHandler Me.moWaveROM(piIndex).GroupItemsChanged, AddressOf _BankChanged
        Next
        ' Undoes the dirty flag raised by filling the name box above; it also replaces the title
        ' set a few lines earlier.
        SetChanged(False)
    End Sub
    Private Sub SetChanged(Changed As Boolean)
        Me.mbChanged = Changed
        Me.btnSave.Enabled = Me.mbChanged
        If Me.mbChanged Then
            ' For a ROM named ROM1 in format F this gives "*ROM1 (F) - WaveROM Editor"; the
            ' asterisk marks unsaved changes.
            Me.Text = "*" & Me.moWaveROM.Name & " (" & Me.moWaveROM.Format.Name & ") - WaveROM Editor"
        Else
            Me.Text = Me.moWaveROM.Name & " (" & Me.moWaveROM.Format.Name & ") - WaveROM Editor"
        End If
    End Sub
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Save()
    End Sub
    Private Sub Save()
        ' The name box is only copied into the ROM here, so typing alone does not rename the ROM.
        Me.moWaveROM.Name = Me.txtWaveROMName.Text
        Me.moWaveROM.Save()

        ' The ROM is added to the library on every save, not only the first.
        Library.GetLib().WaveROMs.Add(Me.moWaveROM)

        SetChanged(False)
    End Sub
    Private Sub glBanks_DragStart(sender As GroupListBox, e As GroupListBox.DragStartEventArgs) Handles glBanks.DragStart
        'Banks can always be dragged
        If TypeOf e.Item Is DWGSBank Then
            Exit Sub
        End If


        'Don't allow dragging from empty waveforms
        If DirectCast(e.Item, DWGSWaveForm).Source.Equals(WaveSample.EMPTY) Then
            e.Cancel = True
            Exit Sub
        End If
    End Sub
    Private Sub glBanks_DropItem(sender As GroupListBox, e As GroupListBox.DropItemEventArgs) Handles glBanks.DropItem
        'Special treatment for banks
        If TypeOf e.Item Is DWGSBank Then
            Dim oSource As DWGSBank = DirectCast(e.Item, DWGSBank)
            Dim oTarget As DWGSBank = DirectCast(e.OnGroup, DWGSBank)
            ' A bank dropped outside any bank has no target group and is ignored.
            If oTarget IsNot Nothing Then
                oTarget.Name = oSource.Name
                ' Copies the name and each of the BankSize slot sources from the dragged bank into
                ' the target bank, slot by slot.
                For liInd As Integer = 0 To Me.moWaveROM.Format.BankSize - 1
                    oTarget(liInd).Source = oSource(liInd).Source
                Next
            End If

            Exit Sub
        End If

        'Copy Waveform to target-bank (Can't move waveforms)
        Dim loTargetBank As DWGSBank = DirectCast(e.OnGroup, DWGSBank)
        Dim lbDoEmpty As Boolean = True

        'Source Bank on Target Waveform? -> replace
        If e.OnItemIndex > 0 Then
            loTargetBank.SetWave(e.OnItemIndex - 1, e.Item)
            'Same source waveform, this is a moved waveform -> don't set to empty
            If e.Item.Equals(e.OnItem) Then lbDoEmpty = False
        ElseIf loTargetBank IsNot Nothing Then
            loTargetBank.Add(e.Item)
        End If
        ' For a drag inside this list, the dragged waveform's source is set to empty after the
        ' drop, unless it was dropped onto itself.
        If e.Internal And lbDoEmpty Then
            Dim loWaveform As DWGSWaveForm = DirectCast(e.Item, DWGSWaveForm)
            loWaveform.Source = WaveSample.EMPTY
        End If
    End Sub
    Private Sub glBanks_ItemDelete(sender As GroupListBox, e As GroupListBox.ItemFeedbackEventArgs) Handles glBanks.ItemDelete
        'Do not delete wave-forms but replace them by an empty ROM
        e.Cancel = True
        ' Setting the source to empty keeps the slot in its bank.
        Dim loWaveform As DWGSWaveForm = DirectCast(e.Item, DWGSWaveForm)
        loWaveform.Source = WaveSample.EMPTY
    End Sub

    ''' <summary>
    ''' Selecting a waveform fills the octave list with its Waves and reports its source; clearing
    ''' the selection shows the placeholder and reports no wave.
    ''' </summary>
    Private Sub glBanks_SelectedIndexChanged(sender As Object, e As NiceListBox.ItemEventArgs) Handles glBanks.SelectedIndexChanged
        If e.Item Is Nothing Then
            SetOctaveData(Nothing)
            Me.moSelectedWave = Nothing
            RaiseEvent ActiveWaveChanged(Me, New IWaveContainerForm.ActiveWaveChangedEventArgs(CType(Nothing, WaveAbstract)))
        Else
            Dim loWaveForm As DWGSWaveForm = CType(e.Item, DWGSWaveForm)
            SetOctaveData(loWaveForm.Waves)
            Me.moSelectedWave = loWaveForm.Source
            RaiseEvent ActiveWaveChanged(Me, New IWaveContainerForm.ActiveWaveChangedEventArgs(Me.moSelectedWave))
        End If
    End Sub
    Private Sub glBanks_ItemDoubleClick(sender As GroupListBox, e As GroupListBox.ItemDoubleClickEventArgs) Handles glBanks.ItemDoubleClick
        SelectWaveform(DirectCast(e.Item, DWGSWaveForm))
    End Sub

    Private Sub glOctaveData_SelectedIndexChanged(sender As Object, e As NiceListBox.ItemEventArgs) Handles glOctaveData.SelectedIndexChanged
        If Not e.Item Is Nothing Then
            Me.moSelectedWave = DirectCast(e.Item, WaveAbstract)
            ' The octave list passes the item's index along with the wave; a cleared selection
            ' here leaves the active wave unchanged.
            RaiseEvent ActiveWaveChanged(Me, New IWaveContainerForm.ActiveWaveChangedEventArgs(Me.moSelectedWave, e.Index))
        End If
    End Sub
    Private Sub _BankChanged(sender As Object, e As EventArgs)
        SetChanged(True)
    End Sub
    Private Sub txtWaveROMName_TextChanged(sender As Object, e As EventArgs) Handles txtWaveROMName.TextChanged
        SetChanged(True)
    End Sub
    ''' <summary>
    ''' Redraws the octave list between BeginUpdate and EndUpdate so the clear and add show as one
    ''' change.
    ''' </summary>
    Private Sub SetOctaveData(OctaveData As CollectionWave)
        Me.glOctaveData.BeginUpdate()
        Me.glOctaveData.Groups.Clear()
        If OctaveData Is Nothing Then
            Me.glOctaveData.Groups.Add(Me.mcEmptyOctave)
        Else
            Me.glOctaveData.Groups.Add(OctaveData)
        End If
        Me.glOctaveData.EndUpdate()
    End Sub
    Private Sub glOctaveData_StartItemEdit(sender As GroupListBox, e As GroupListBox.ItemFeedbackEventArgs) Handles glOctaveData.StartItemEdit
        'Basic octave cannot be renamed
        e.Cancel = True
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Dim loForm As New frmExportROM(Me.moWaveROM)
        loForm.Show(Me)
    End Sub

    Private Sub frmWaveROM_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Yes saves and lets the form close, Cancel keeps it open, and only No reaches Reset on
        ' the ROM.
        If (Me.mbChanged) Then
            Dim loResult As vb.MsgBoxResult = MsgBox("Do you want to save WaveROM " & moWaveROM.Name & "?", vb.MsgBoxStyle.YesNoCancel)
            Select Case loResult
                Case MsgBoxResult.Yes
                    Save()
                    Exit Sub
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                    Exit Sub
            End Select
            Me.moWaveROM.Reset()
        End If
    End Sub

    Private Sub frmWaveROM_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The ROM outlives its editor, so its banks stop reporting to the closed form.
        For piIndex As Integer = 0 To Me.moWaveROM.Format.BankCount - 1
            RemoveHandler Me.moWaveROM(piIndex).ItemChanged, AddressOf _BankChanged
            RemoveHandler Me.moWaveROM(piIndex).GroupItemsChanged, AddressOf _BankChanged
        Next
    End Sub

#Region "Context Menu"
    Private Sub cmsBank_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmsBank.Opening
        ' The menu has three states: nothing under the cursor, a waveform, or a bank.
        If Me.glBanks.ContextMenuItem Is Nothing Then
            'Empty or Invalid Context Menu Element
            Me.tmsRename.Text = "Rename Item"
            Me.tmsRename.Enabled = False
            Me.tmsRemove.Text = "Remove Waveform"
            Me.tmsRemove.Enabled = False
            Me.tsmSelectWaveform.Enabled = False
            Me.tmsAddToLibrary.Text = "Add to Library"
            Me.tmsAddToLibrary.Enabled = False
        ElseIf TypeOf Me.glBanks.ContextMenuItem Is DWGSWaveForm Then
            'Waveform Context Menu Element
            Me.tmsRename.Text = "Rename Waveform " & Me.glBanks.ContextMenuItem.Name
            Me.tmsRename.Enabled = True
            Me.tmsRemove.Text = "Remove Waveform " & Me.glBanks.ContextMenuItem.Name
            Me.tmsRemove.Enabled = True
            Me.tsmSelectWaveform.Enabled = True
            Me.tmsAddToLibrary.Text = "Add Waveform " & Me.glBanks.ContextMenuItem.Name & " to Library"
            ' Add to Library is offered only if the library does not already hold this waveform's
            ' source.
            Me.tmsAddToLibrary.Enabled = Not Library.GetLib.Contains(DirectCast(Me.glBanks.ContextMenuItem, DWGSWaveForm).Source)
        Else
            'Bank Context Menu (Groups Self)
            Me.tmsRename.Text = "Rename Bank " & Me.glBanks.ContextMenuItem.Name
            Me.tmsRename.Enabled = True
            Me.tmsRemove.Text = "Remove Waveform"
            Me.tmsRemove.Enabled = False
            Me.tsmSelectWaveform.Enabled = False
            Me.tmsAddToLibrary.Text = "Add Bank " & Me.glBanks.ContextMenuItem.Name & " to Library"
            Me.tmsAddToLibrary.Enabled = Not Library.GetLib.Contains(Me.glBanks.ContextMenuItem)
        End If

        Dim loItem As DWGSElementAbstract = TryCast(Me.glBanks.ContextMenuItem, DWGSElementAbstract)
        If loItem Is Nothing Then
            Me.tmsSmoothingType.Enabled = False
        Else
            Me.tmsSmoothingType.Enabled = True
            ' Items are matched to SmoothingOriginal by reference; the Default item has a Nothing
            ' tag, so it is checked when the element has no smoothing of its own.
            For Each loMenu As ToolStripMenuItem In tmsSmoothingType.DropDownItems
                loMenu.Checked = loMenu.Tag Is loItem.SmoothingOriginal
            Next
        End If
    End Sub
    Private Sub tmsRename_Click(sender As Object, e As EventArgs) Handles tmsRename.Click
        Me.glBanks.StartEdit(Me.glBanks.ContextMenuItem)
    End Sub
    Private Sub tmsRemove_Click(sender As Object, e As EventArgs) Handles tmsRemove.Click
        Dim loWaveForm As DWGSWaveForm = CType(Me.glBanks.ContextMenuItem, DWGSWaveForm)
        ' Like Delete, this empties the slot instead of taking it out of the bank.
        loWaveForm.Source = WaveSample.EMPTY
    End Sub
    Private Sub tmsAddToLibrary_Click(sender As Object, e As EventArgs) Handles tmsAddToLibrary.Click
        ' As a drop on the library: a waveform's source is added and saved, a bank as a copy.
        DirectCast(Me.MdiParent, frmMDIMain).AddToLibrary(Me.glBanks.ContextMenuItem)
    End Sub

    Private Sub tsmSelectWaveform_Click(sender As Object, e As EventArgs) Handles tsmSelectWaveform.Click
        'Do nothing if banks are selected, it is a generic call.
        If TypeOf Me.glBanks.ContextMenuItem Is DWGSWaveForm Then SelectWaveform(DirectCast(Me.glBanks.ContextMenuItem, DWGSWaveForm))
    End Sub
    Private Sub SelectWaveform(Item As DWGSWaveForm)
        ' The dialog opens with the waveform's current source preselected.
        Dim loForm As New frmSelectWaveform() With {.SelectedItem = Item.Source}
        'Shows dialog, apply new selection if available.
        If loForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK AndAlso Not loForm.SelectedItem.Equals(Item.Source) Then
            Item.Source = loForm.SelectedItem

            'Set active waveform as selected one
            If Item Is Me.glBanks.SelectedItem Then
                SetOctaveData(Item.Waves)
                Me.moSelectedWave = Item.Source
                RaiseEvent ActiveWaveChanged(Me, New IWaveContainerForm.ActiveWaveChangedEventArgs(Me.moSelectedWave))
            End If
        End If
        ' A form shown with ShowDialog is not disposed on close, so it is disposed here.
        loForm.Dispose()
    End Sub
#End Region

    Private Sub frmWaveROM_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Fill Up smoothing settings into context menu
        Dim loMenu As New ToolStripMenuItem("Default", Nothing, AddressOf SmoothingType_Click) With {.Tag = Nothing}
        tmsSmoothingType.DropDownItems.Add(loMenu)

        For Each loItem As DWGSSmoothing In DWGSSmoothing.All
            loMenu = New ToolStripMenuItem(loItem.Name, Nothing, AddressOf SmoothingType_Click) With {.Tag = loItem}
            tmsSmoothingType.DropDownItems.Add(loMenu)
        Next

        cbSmoothing.DataSource = DWGSSmoothing.All
        cbSmoothing.DisplayMember = "Name"
        ' The combo box's change handler compares by reference with the ROM's smoothing, so this
        ' preselection does not mark the form dirty.
        cbSmoothing.SelectedItem = Me.moWaveROM.Smoothing
    End Sub
    Private Sub SmoothingType_Click(sender As Object, e As EventArgs)
        ' Applies the clicked entry's tag to the element under the context menu, bank or waveform.
        Dim loItem As DWGSElementAbstract = DirectCast(Me.glBanks.ContextMenuItem, DWGSElementAbstract)
        loItem.Smoothing = DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, DWGSSmoothing)
    End Sub

    Private Sub frmWaveROM_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            ' The name box fills the left half minus a 5 pixel gap: with Width 800 and Left 100 it
            ' is 295 wide.
            Me.txtWaveROMName.Width = Me.Width \ 2 - Me.txtWaveROMName.Left - 5

            'Smoothing menu
            Me.lblSmoothing.Left = Me.Width \ 2
            ' The smoothing label starts at the window's midpoint and the combo box runs to 25
            ' pixels from the right edge.
            Me.cbSmoothing.Left = Me.lblSmoothing.Left + Me.lblSmoothing.Width + 5
            Me.cbSmoothing.Width = Me.Width - cbSmoothing.Left - 25
        Catch ex As Exception
            'Resize might cause failed layout calculations
        End Try
    End Sub

    Private Sub cbSmoothing_SelectedIndexChanged(sender As Object, e As NiceListBox.ItemEventArgs) Handles cbSmoothing.SelectedIndexChanged
        ' Only a selection different from the ROM's current smoothing is stored and marks the ROM
        ' changed.
        If Me.cbSmoothing.SelectedItem IsNot Me.moWaveROM.Smoothing Then
            Me.moWaveROM.Smoothing = DirectCast(cbSmoothing.SelectedItem, DWGSSmoothing)
            SetChanged(True)
        End If
    End Sub
End Class
