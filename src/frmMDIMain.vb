' Main MDI window: it hosts the editor windows, shows the wave library in a grouped list, and
' plays the current wave from the on-screen piano through a WaveProvider. Start-up runs in two
' steps: Load shows a splash and arms a timer, and the timer's single tick builds the menus and
' fills the library. One current wave is kept in the ActiveWave property, and every path sets it:
' child activation, the active container's events, and library selection. Its setter passes the
' wave on to the provider, the waveform display, the tooltip and the piano roll. Library
' context-menu, drag-drop and rename events add, remove, edit or save library items by their
' runtime type.
Imports System.ComponentModel

Public Class frmMDIMain
    Inherits ToolTipForm

    ''' <summary>
    ''' Height of the client area left once the main menu and bottom panel are taken off, e.g. 600 -
    ''' 24 - 150 = 426.
    ''' </summary>
    Public ReadOnly Property AvailableHeight As Integer
        Get
            Return Me.ClientRectangle.Height - Me.mnuMain.Height - Me.pnlBottom.Height
        End Get
    End Property

    Private WithEvents moActiveWave As WaveAbstract
    ''' <summary>
    ''' Declared WithEvents, so each assignment in setActiveChildUI moves the ActiveWaveChanged
    ''' subscription to the new container, and Nothing drops it.
    ''' </summary>
    Private WithEvents mWaveContainer As IWaveContainerForm
    ''' <summary>
    ''' Plays the current wave: ActiveWave sets its Wave, the piano keys set its NoteNumber, and
    ''' form closing halts it.
    ''' </summary>
    Private mProvider As New WaveProvider

    Private Sub frmMDIMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        mProvider.Halt()
    End Sub

    Private Sub frmMDIMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The splash is shown here and closed at the end of tmrLoad_Tick, so it stays up while the
        ' menus and library are built.
        frmSplash.Show()
        frmSplash.TopMost = True

        ' The slow start-up work is left to the timer tick, so Load returns and the main window
        ' can be shown first.
        tmrLoad.Enabled = True
    End Sub

    Private Sub frmMDIMain_MdiChildActivate(sender As System.Object, e As System.EventArgs) Handles Me.MdiChildActivate

        setActiveChildUI()

    End Sub

    Private Sub mWaveContainer_ActiveWaveChanged(sender As Object, e As IWaveContainerForm.ActiveWaveChangedEventArgs) Handles mWaveContainer.ActiveWaveChanged
        ' Relays a wave change made inside the active container, together with the octave it
        ' suggests for the piano roll.
        Me.ActiveWave = e.ActiveWave
        Me.pnoRoll.SuggestedOctave = e.SuggestedOctave
    End Sub

    Private Sub tmrLoad_Tick(sender As Object, e As EventArgs) Handles tmrLoad.Tick
        ' Disabled first, so the start-up work runs only once.
        tmrLoad.Enabled = False

        ' Windows quietly gives a lesser priority to a user who may not raise it; Mono throws
        ' instead, so the start goes on without it, as it does there.
        Try
            Process.GetCurrentProcess.PriorityClass = ProcessPriorityClass.RealTime
        Catch ex As ComponentModel.Win32Exception
        End Try

        'Populate the 'new' ROM menu items
        For Each F As DWGSFormat In DWGSFormat.All
            ' Two separate items are made for each format because a ToolStripItem has one owner;
            ' adding the same item to a second drop-down would take it out of the first. The Tag
            ' carries the format to NewROM_Click.
            Dim ntsi As New ToolStripMenuItem(F.Name, F.Icon, AddressOf Me.NewROM_Click) With {.Tag = F}
            Me.tsiNewWaveROM.DropDownItems.Add(ntsi)
            ntsi = New ToolStripMenuItem(F.Name, F.Icon, AddressOf Me.NewROM_Click) With {.Tag = F}
            Me.tsiAddROM.DropDownItems.Add(ntsi)
        Next

        'Populate the 'new' WaveForm menu items
        For Each W As WaveAbstract In WaveInfo.CreatableWaveFormTypes
            ' Same pairing as the ROM menus. Here the Tag holds a prototype wave, and
            ' NewWaveForm_Click clones it.
            Dim ntsi As New ToolStripMenuItem(W.FriendlyTypeName, WaveInfo.WaveFormIcon(W), AddressOf Me.NewWaveForm_Click) With {.Tag = W}
            Me.tsiNewWaveformMain.DropDownItems.Add(ntsi)
            ntsi = New ToolStripMenuItem(W.FriendlyTypeName, WaveInfo.WaveFormIcon(W), AddressOf Me.NewWaveForm_Click) With {.Tag = W}
            Me.tsiNewWaveform.DropDownItems.Add(ntsi)
        Next

        'Initial library population
        glLibrary.BeginUpdate()

        ' Sorting is set before the groups go in, and the inserts sit between BeginUpdate and
        ' EndUpdate so the list is not redrawn after each one.
        glLibrary.Sorted = True
        For Each L As LibraryCategory In Library.GetLib
            glLibrary.Groups.Add(L)
        Next
        ' The bank and ROM groups are added after the wave categories that the library enumerates.
        glLibrary.Groups.Add(Library.GetLib.WaveBanks)
        glLibrary.Groups.Add(Library.GetLib.WaveROMs)

        glLibrary.EndUpdate()

        frmSplash.Close()

    End Sub

    Private Sub pnoRoll_KeyDown(sender As Object, e As EventArgs) Handles pnoRoll.KeyDown
        ' The provider is given the number of the pressed key. It plays the wave set through
        ' ActiveWave.
        Me.mProvider.NoteNumber = pnoRoll.PressedKey.NoteNumber
    End Sub

    Private Sub pnoRoll_KeyUp(sender As Object, e As EventArgs) Handles pnoRoll.KeyUp
        ' Writes 0 whatever key was released.
        Me.mProvider.NoteNumber = 0
    End Sub

    Private Sub tsiImportSamples_Click(sender As System.Object, e As System.EventArgs) Handles tsiImportSamples.Click, tsiImport.Click
        frmImportSamples.MdiParent = Me
        frmImportSamples.Show()
    End Sub

    Private Sub tsiClose_Click(sender As Object, e As EventArgs) Handles tsiClose.Click
        Me.Close()
    End Sub

    Private Sub mnuWindows_DropDownOpening(sender As System.Object, e As System.EventArgs) Handles mnuWindows.DropDownOpening

        ' The menu is rebuilt each time it opens, so it lists the windows open right now. The
        ' fixed layout commands are added back first.
        Me.mnuWindows.DropDownItems.Clear()

        Me.mnuWindows.DropDownItems.Add(Me.tsiArrangeIcons)
        Me.mnuWindows.DropDownItems.Add(Me.tsiCascade)
        Me.mnuWindows.DropDownItems.Add(Me.tsiTileHorizontally)
        Me.mnuWindows.DropDownItems.Add(Me.tsiTileVertically)

        ' OpenForms includes this form, so the separator appears only when at least one other form
        ' is open.
        If Application.OpenForms.Count > 1 Then
            Me.mnuWindows.DropDownItems.Add(Me.tsiSepWindows)
        End If

        For Each fForm As Form In Application.OpenForms
            If fForm IsNot Me Then

                ' Each open form except this one gets an entry. Its Tag holds the form, which
                ' mnuWindows_OnChildItemClick activates.
                Dim fNewItem As New ToolStripMenuItem(fForm.Text, fForm.Icon.ToBitmap, AddressOf Me.mnuWindows_OnChildItemClick) With {.Tag = fForm}

                If fForm Is Me.ActiveMdiChild Then
                    fNewItem.CheckState = CheckState.Checked
                Else
                    fNewItem.CheckState = CheckState.Unchecked
                End If

                Me.mnuWindows.DropDownItems.Add(fNewItem)

            End If
        Next fForm
    End Sub

    Private Sub mnuWindows_OnChildItemClick(sender As Object, e As EventArgs)
        DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, Form).Activate()
    End Sub

    Private Sub cmsLibrary_Opening(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles cmsLibrary.Opening

        ' All four items are reset to disabled with generic text on every opening, so nothing
        ' carries over from the item clicked before.
        Me.tsiEditItem.Enabled = False
        Me.tsiEditItem.Text = "Edit Item"
        Me.tsiRename.Enabled = False
        Me.tsiRename.Text = "Rename Item"
        Me.tsiRemove.Enabled = False
        Me.tsiRemove.Text = "Remove Item"
        Me.tsiAddTo.Enabled = False
        Me.tsiAddTo.Text = "Add Item to..."

        ' Group headers are library items too, but they get none of these actions.
        If Me.glLibrary.ContextMenuItem IsNot Nothing AndAlso (Not Me.glLibrary.Groups.Contains(Me.glLibrary.ContextMenuItem)) Then
            If Me.glLibrary.ContextMenuItem.CanSetName Then
                Me.tsiRename.Enabled = True
                Me.tsiRename.Text = "Rename " & Me.glLibrary.ContextMenuItem.FriendlyTypeName & " """ & Me.glLibrary.ContextMenuItem.Name & """"
            End If

            ' WaveBasic is tested before WaveAbstract, so an item that matches both gets the
            ' "View" wording. Any other item type leaves Edit disabled.
            If TypeOf Me.glLibrary.ContextMenuItem Is WaveBasic Then
                Me.tsiEditItem.Enabled = True
                Me.tsiEditItem.Text = "View " & Me.glLibrary.ContextMenuItem.FriendlyTypeName & " """ & Me.glLibrary.ContextMenuItem.Name & """"
            ElseIf TypeOf Me.glLibrary.ContextMenuItem Is WaveAbstract Then
                Me.tsiEditItem.Enabled = True
                Me.tsiEditItem.Text = "Edit " & Me.glLibrary.ContextMenuItem.FriendlyTypeName & " """ & Me.glLibrary.ContextMenuItem.Name & """"
            ElseIf TypeOf Me.glLibrary.ContextMenuItem Is DWGSROM Then
                Me.tsiEditItem.Enabled = True
                Me.tsiEditItem.Text = "Edit " & Me.glLibrary.ContextMenuItem.FriendlyTypeName & " """ & Me.glLibrary.ContextMenuItem.Name & """"
            End If

            'Waveforms can't be removed from the library
            If Not TypeOf Me.glLibrary.ContextMenuItem Is WaveBasic Then
                Me.tsiRemove.Enabled = True
                Me.tsiRemove.Text = "Remove " & Me.glLibrary.ContextMenuItem.FriendlyTypeName & " """ & Me.glLibrary.ContextMenuItem.Name & """"
            End If

            ' Adding is offered only while a WaveROM editor is the active child and the item is a
            ' wave or a bank. tsiAddTo_Click depends on both checks and casts without testing
            ' again.
            If Me.ActiveMdiChild IsNot Nothing AndAlso (TypeOf Me.ActiveMdiChild Is frmWaveROM _
                And ((TypeOf Me.glLibrary.ContextMenuItem Is WaveAbstract) Or (TypeOf Me.glLibrary.ContextMenuItem Is DWGSBank))) Then
                Me.tsiAddTo.Enabled = True
                Me.tsiAddTo.Text = "Add """ & Me.glLibrary.ContextMenuItem.Name & """ to WaveROM """ & DirectCast(Me.ActiveMdiChild, frmWaveROM).WaveROM.Name & """"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Puts the wave, or each wave of the bank, into the first free slot of the active WaveROM.
    ''' </summary>
    Private Sub tsiAddTo_Click(sender As Object, e As EventArgs) Handles tsiAddTo.Click
        ' The bank branch adds each slot's Source wave rather than the slot object itself.
        Dim fROM As DWGSROM = DirectCast(Me.ActiveMdiChild, frmWaveROM).WaveROM
        If TypeOf Me.glLibrary.ContextMenuItem Is DWGSBank Then
            For Each fSlot As DWGSWaveForm In DirectCast(Me.glLibrary.ContextMenuItem, DWGSBank)
                fROM.Add(fSlot.Source)
            Next
        Else
            fROM.Add(DirectCast(Me.glLibrary.ContextMenuItem, WaveAbstract))
        End If
    End Sub

    Private Sub tsiRename_Click(sender As Object, e As EventArgs) Handles tsiRename.Click
        ' Starts inline editing. glLibrary_StartItemEdit cancels it when the name cannot be set,
        ' and glLibrary_ItemNameChanged saves the result.
        Me.glLibrary.StartEdit(Me.glLibrary.ContextMenuItem)
    End Sub

    Private Sub tsiRemove_Click(sender As Object, e As EventArgs) Handles tsiRemove.Click
        ' Each type is removed from its own collection: waves from the library itself, banks from
        ' WaveBanks, ROMs from WaveROMs. Any other type does nothing.
        If TypeOf Me.glLibrary.ContextMenuItem Is WaveAbstract Then
            Library.GetLib.Remove(DirectCast(Me.glLibrary.ContextMenuItem, WaveAbstract))
        ElseIf TypeOf Me.glLibrary.ContextMenuItem Is DWGSBank Then
            Library.GetLib.WaveBanks.Remove(DirectCast(Me.glLibrary.ContextMenuItem, DWGSBank))
        ElseIf TypeOf Me.glLibrary.ContextMenuItem Is DWGSROM Then
            Library.GetLib.WaveROMs.Remove(DirectCast(Me.glLibrary.ContextMenuItem, DWGSROM))
        End If
    End Sub

    Private Sub tsiEditItem_Click(sender As Object, e As EventArgs) Handles tsiEditItem.Click
        If TypeOf Me.glLibrary.ContextMenuItem Is WaveAbstract Then
            Me.EditWaveForm(DirectCast(Me.glLibrary.ContextMenuItem, WaveAbstract))
        ElseIf TypeOf Me.glLibrary.ContextMenuItem Is DWGSROM Then
            Me.EditWaveROM(DirectCast(Me.glLibrary.ContextMenuItem, DWGSROM))
        End If
    End Sub

    Private Sub glLibrary_DragStart(sender As GroupListBox, e As GroupListBox.DragStartEventArgs) Handles glLibrary.DragStart
        ' Groups cannot be dragged; only the items inside them can.
        If Me.glLibrary.Groups.Contains(e.Item) Then
            e.Cancel = True
        End If
    End Sub

    Private Sub glLibrary_DropItem(sender As GroupListBox, e As GroupListBox.DropItemEventArgs) Handles glLibrary.DropItem
        ' Drops from inside the list are ignored, so only items brought from other controls are
        ' added.
        If Not e.Internal Then AddToLibrary(e.Item)
    End Sub

    ''' <summary>
    ''' Adds and saves an item dropped on the library, or added to it from a WaveROM editor.
    ''' </summary>
    Friend Sub AddToLibrary(Item As IGroupItem)
        If TypeOf Item Is WaveAbstract Then

            Dim fItemAsWave As WaveAbstract = DirectCast(Item, WaveAbstract)
            Dim fSourceWave As WaveAbstract

            ' A wave already in the library is neither added again nor saved.
            If Not Library.GetLib.Contains(fItemAsWave) Then
                Library.GetLib.Add(fItemAsWave)
                fItemAsWave.Save()

                ' A transform is useless without its source, so the source wave is also added and
                ' saved if the library lacks it.
                If TypeOf fItemAsWave Is WaveTransform Then
                    fSourceWave = DirectCast(fItemAsWave, WaveTransform).SourceWave
                    If Not Library.GetLib.Contains(fSourceWave) Then
                        Library.GetLib.Add(fSourceWave)
                        fSourceWave.Save()
                    End If

                End If

            End If
        ElseIf TypeOf Item Is DWGSBank Then
            ' The library takes a clone, so later edits to the dropped bank do not reach it. No
            ' duplicate check is made, so each drop adds another bank.
            Dim fItemAsBank As DWGSBank = DirectCast(Item, DWGSBank).Clone

            Library.GetLib.WaveBanks.Add(fItemAsBank)
            fItemAsBank.Save()
        ElseIf TypeOf Item Is DWGSWaveForm Then
            Dim fItemAsInstance As DWGSWaveForm = DirectCast(Item, DWGSWaveForm)
            Dim fSourceWave As WaveAbstract

            ' Only the instance's Source is added to the library, and saved as in the wave case.
            fSourceWave = fItemAsInstance.Source
            If Not Library.GetLib.Contains(fSourceWave) Then
                Library.GetLib.Add(fSourceWave)
                fSourceWave.Save()
            End If
        End If
    End Sub

    Private Sub glLibrary_HotItemChanged(sender As Object, e As NiceListBox.ItemEventArgs) Handles glLibrary.HotItemChanged
        ' The tooltip shows the default help text when nothing is hovered, the name alone for a
        ' group, and "Name (Type)" for an item.
        If e.Item Is Nothing Then
            ToolTip.SetToolTip(Me.glLibrary, My.Resources.ToolTip_frmMDIMain_pnlLibrary_glLibrary)
        ElseIf Me.glLibrary.Groups.Contains(DirectCast(e.Item, IGroupItem)) Then
            ToolTip.SetToolTip(Me.glLibrary, DirectCast(e.Item, IGroupItem).Name)
        Else
            ToolTip.SetToolTip(Me.glLibrary, DirectCast(e.Item, IGroupItem).Name & " (" & DirectCast(e.Item, IGroupItem).FriendlyTypeName & ")")
        End If
    End Sub

    Private Sub glLibrary_ItemDoubleClick(sender As GroupListBox, e As GroupListBox.ItemDoubleClickEventArgs) Handles glLibrary.ItemDoubleClick
        ' Same dispatch as tsiEditItem_Click: a wave opens a wave editor and a ROM opens a ROM
        ' editor. Banks do nothing.
        If TypeOf e.Item Is WaveAbstract Then
            Me.EditWaveForm(DirectCast(e.Item, WaveAbstract))
        ElseIf TypeOf e.Item Is DWGSROM Then
            Me.EditWaveROM(DirectCast(e.Item, DWGSROM))
        End If
    End Sub

    Private Sub glLibrary_ItemNameChanged(sender As GroupListBox, e As GroupListBox.ItemNameChangedEventArgs) Handles glLibrary.ItemNameChanged
        ' A rename is saved at once for banks, ROMs and waves. Other item types are renamed in the
        ' list only.
        If TypeOf e.Item Is DWGSBank Then
            DirectCast(e.Item, DWGSBank).Save()
        ElseIf TypeOf e.Item Is DWGSROM Then
            DirectCast(e.Item, DWGSROM).Save()
        ElseIf TypeOf e.Item Is WaveAbstract Then
            DirectCast(e.Item, WaveAbstract).Save()
        End If
    End Sub

    Private Sub glLibrary_LostFocus(sender As Object, e As EventArgs) Handles glLibrary.LostFocus
    End Sub

    Private Sub glLibrary_SelectedIndexChanged(sender As Object, e As NiceListBox.ItemEventArgs) Handles glLibrary.SelectedIndexChanged

        'Determine if the new selected item is a WaveForm
        Dim W As WaveAbstract = Nothing

        ' Selecting a wave makes it current. Otherwise the active container's wave is used, and
        ' with no container the result is Nothing, which the ActiveWave setter turns back into the
        ' library's selected wave if there is one.
        If e.Item IsNot Nothing Then

            W = TryCast(e.Item, WaveAbstract)

            If W IsNot Nothing Then
                Me.ActiveWave = W
            End If

        End If

        If W IsNot Nothing Then
            Me.ActiveWave = W
        ElseIf TypeOf Me.ActiveMdiChild Is IWaveContainerForm Then
            Me.ActiveWave = DirectCast(Me.ActiveMdiChild, IWaveContainerForm).ActiveWave
        Else
            Me.ActiveWave = Nothing
        End If
    End Sub

    Private Sub NewROM_Click(sender As Object, e As EventArgs)
        Dim R As DWGSFormat = DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, DWGSFormat)
        ' The Tag set in tmrLoad_Tick gives the format of the new, empty ROM editor.
        Dim nWaveROM As New frmWaveROM(R) With {.MdiParent = Me}
        nWaveROM.Show()
    End Sub

    Private Sub NewWaveForm_Click(sender As Object, e As EventArgs)
        Dim W As WaveAbstract = DirectCast(DirectCast(sender, ToolStripMenuItem).Tag, WaveAbstract)

        ' A clone is edited so that the prototype kept in the menu Tag stays unchanged, and each
        ' click starts a new wave.
        Me.EditWaveForm(W.Clone)
    End Sub

    Private Sub EditWaveForm(WaveForm As WaveAbstract)

        'first, check if this WaveForm is already being edited
        Dim AlreadyEditing As Boolean = False
        For Each form As Form In Me.MdiChildren
            If TypeOf form Is frmWaveEdit Then
                Dim FAsWaveEdit As frmWaveEdit = DirectCast(form, frmWaveEdit)
                ' Open editors are matched with Equals, not by reference. Every match is
                ' activated, so the last one ends up in front, and no new editor is opened.
                If FAsWaveEdit.ActiveWave.Equals(WaveForm) Then
                    AlreadyEditing = True
                    FAsWaveEdit.Activate()
                End If
            End If
        Next

        If Not AlreadyEditing Then
            'Create the new editor form
            Dim neWaveForm As New frmWaveEdit(WaveForm) With {.MdiParent = Me}

            'kill the screen flicker
            neWaveForm.Hide()

            'Force a paint event
            Application.DoEvents()

            neWaveForm.Show()
        End If
    End Sub

    Private Sub CreateWaveForm(WaveForm As WaveAbstract)
        'Create the new editor form
        Dim neWaveForm As New frmWaveEdit(WaveForm) With {.MdiParent = Me}

        'kill the screen flicker
        neWaveForm.Hide()

        'Force a paint event
        Application.DoEvents()

        neWaveForm.Show()
    End Sub

    Private Sub EditWaveROM(WaveROM As DWGSROM)
        'first, check if this rom is already being edited
        Dim AlreadyEditing As Boolean = False
        For Each form As Form In Me.MdiChildren
            If TypeOf form Is frmWaveROM Then
                Dim FAsWaveROM As frmWaveROM = DirectCast(form, frmWaveROM)
                ' ROM editors are matched by reference identity, unlike the Equals test in
                ' EditWaveForm.
                If FAsWaveROM.WaveROM Is WaveROM Then
                    AlreadyEditing = True
                    FAsWaveROM.Activate()
                End If
            End If
        Next

        If Not AlreadyEditing Then
            Dim neWaveROM As New frmWaveROM(WaveROM) With {.MdiParent = Me}
            neWaveROM.Show()
        End If
    End Sub


    Private Sub setActiveChildUI()
        ' Three cases: with no child the wave is cleared; a container child supplies its own wave
        ' and its change events; any other child falls back to the wave selected in the library,
        ' if the selection is a wave.
        If Me.ActiveMdiChild Is Nothing Then
            Me.ActiveWave = Nothing
            Me.mWaveContainer = Nothing
        ElseIf TypeOf Me.ActiveMdiChild Is IWaveContainerForm Then
            Me.mWaveContainer = DirectCast(Me.ActiveMdiChild, IWaveContainerForm)
            Me.ActiveWave = DirectCast(Me.ActiveMdiChild, IWaveContainerForm).ActiveWave
        Else
            Me.mWaveContainer = Nothing

            If Me.glLibrary.SelectedItem Is Nothing Then
                Me.ActiveWave = Nothing
            Else
                Me.ActiveWave = TryCast(Me.glLibrary.SelectedItem, WaveAbstract)
            End If

        End If
    End Sub

    Private Sub glLibrary_StartItemEdit(sender As GroupListBox, e As GroupListBox.ItemFeedbackEventArgs) Handles glLibrary.StartItemEdit
        ' Inline renaming is refused for items whose name cannot be set.
        e.Cancel = Not e.Item.CanSetName
    End Sub

    Private Property ActiveWave As WaveAbstract
        Get
            Return Me.moActiveWave
        End Get
        Set(value As WaveAbstract)

            ' A Nothing value is replaced by the library's selected wave when there is one. The
            ' display and piano therefore stay on that wave even when the caller clears it.
            If value Is Nothing And Me.glLibrary.SelectedItem IsNot Nothing Then
                If TypeOf Me.glLibrary.SelectedItem Is WaveAbstract Then
                    value = DirectCast(Me.glLibrary.SelectedItem, WaveAbstract)
                End If
            End If

            If value Is Nothing Then
                Me.ToolTip.SetToolTip(Me.WaveDisplay.picWave, My.Resources.ToolTip_frmMDIMain_pnlBottom_WaveDisplay)
            Else
                Me.ToolTip.SetToolTip(Me.WaveDisplay.picWave, value.Name & " (" & value.FriendlyTypeName & ")")
            End If

            ' The field is set before pnoRoll.Enabled is read from it, so the piano is enabled
            ' exactly when a wave is present.
            Me.moActiveWave = value
            Me.mProvider.Wave = value
            Me.pnoRoll.Enabled = (Me.moActiveWave IsNot Nothing)
            Me.WaveDisplay.Wave = Me.moActiveWave
        End Set
    End Property

    Private Sub mnuAbout_Click(sender As System.Object, e As System.EventArgs) Handles mnuAbout.Click
        ' Modal and owned by this form.
        frmAbout.ShowDialog(Me)
    End Sub

    Private Sub tsiArrange_Click(sender As Object, e As EventArgs) Handles tsiArrangeIcons.Click
        ' The four layout commands are also re-added to the Windows menu each time mnuWindows
        ' opens.
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub tsiCascade_Click(sender As Object, e As EventArgs) Handles tsiCascade.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub tsiTileHorizontally_Click(sender As Object, e As EventArgs) Handles tsiTileHorizontally.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub tsiTileVertically_Click(sender As Object, e As EventArgs) Handles tsiTileVertically.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    ''' <summary>
    ''' The icon is set after InitializeComponent, so it replaces any icon the designer assigns.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = My.Resources.JALVANO_Icon


    End Sub

End Class
