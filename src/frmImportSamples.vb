' Lets the user read waveforms out of a chosen file and pick which ones to add to the library.
' Browsing for a file fills the format list with the formats that accept that path. Choosing a
' format, or a sample count when the format allows variable sizes, rereads the file through
' Import, which refills the group mcSamples shown in glSamples. Checking items updates the import
' button, and importing saves each checked waveform and adds it to the library. Selecting an item
' in the list publishes it as the active wave through ActiveWaveChanged.
Imports System.ComponentModel
Imports JALVANO.WaveAbstract

Public Class frmImportSamples
    Inherits ToolTipForm
    Implements IWaveContainerForm

    Private mbData As Byte()
    Private moActiveWave As WaveAbstract
    ''' <summary>
    ''' The group shown in glSamples; Import clears and refills it, so it holds only the waveforms
    ''' from the latest read.
    ''' </summary>
    Private mcSamples As New CollectionWave("Contained Waveforms")

    Private mbInitializing As Boolean = True

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    Private Sub SetImportButton()
        ' Shows checked against total, e.g. 2 checked of 5 read gives "Import (2 of 5)"; the
        ' button stays disabled until at least one item is checked.
        btnImport.Text = "Import (" & Me.glSamples.CheckedItems.Count & " of " & mcSamples.Count & ")"
        Me.btnImport.Enabled = (Me.glSamples.CheckedItems.Count > 0)
    End Sub

    Public Event ActiveWaveChanged As IWaveContainerForm.ActiveWaveChangedEventHandler Implements IWaveContainerForm.ActiveWaveChanged

#Region " Screen Controls "
    Public ReadOnly Property ActiveWave As WaveAbstract Implements IWaveContainerForm.ActiveWave
        Get
            Return moActiveWave
        End Get
    End Property

    Private Sub SetActiveWave(Wave As WaveAbstract)

        moActiveWave = Wave
        RaiseEvent ActiveWaveChanged(Me, New IWaveContainerForm.ActiveWaveChangedEventArgs(moActiveWave))

    End Sub

    Private Sub cbSampleCount_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSampleCount.SelectedIndexChanged
        ' Changing the sample count rereads the file so the waveforms match the new size.
        Import()
    End Sub

    Private Sub btnSelectAll_Click(sender As Object, e As EventArgs) Handles btnSelectAll.Click
        For Each Waveform As WaveAbstract In mcSamples
            glSamples.CheckedItems.Add(Waveform)
        Next
    End Sub

    Private Sub btnSelectNone_Click(sender As Object, e As EventArgs) Handles btnSelectNone.Click
        glSamples.CheckedItems.Clear()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click

        For Each Waveform As WaveAbstract In Me.glSamples.CheckedItems
            ' Each checked waveform is saved before it is added to the library, then the form
            ' closes.
            Waveform.Save()
            Library.GetLib.Add(Waveform)
        Next Waveform

        MsgBox("Done.")
        Me.Close()
    End Sub

    Private Sub flImportPath_BrowseButtonClick(sender As Object, e As EventArgs) Handles flImportPath.BrowseButtonClick

        ofdImport.FilterIndex = My.Settings.LastImportFilterIndex

        If ofdImport.ShowDialog(Me) = DialogResult.OK Then
            flImportPath.Text = ofdImport.FileName

            cbFileFormat.Items.Clear()

            ' Only formats whose test on the chosen path returns True are offered.
            For Each Format As ImportFormat In ImportFormat.All
                If Format(flImportPath.Text) Then
                    cbFileFormat.Items.Add(Format)
                End If
            Next Format

            cbFileFormat.DisplayMember = "Name"
            lblFileFormat.Enabled = True
            ' Selecting the first matching format raises cbFileFormat_SelectedIndexChanged, which
            ' reads the file straight away.
            cbFileFormat.SelectedIndex = 0
            cbFileFormat.Enabled = True
        End If

        ' Stored whether or not the dialog was confirmed, so the next browse opens with the same
        ' filter.
        My.Settings.LastImportFilterIndex = ofdImport.FilterIndex

    End Sub

    Private Sub frmImportSamples_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = Icon.FromHandle(My.Resources.Resources.Action_ImportSound.GetHicon)

        glSamples.Groups.Add(mcSamples)

        cbFileFormat.DataSource = ImportFormat.All
        cbFileFormat.DisplayMember = "Name"

        cbSampleCount.Items.Add("64")
        cbSampleCount.Items.Add("128")
        cbSampleCount.Items.Add("256")
        cbSampleCount.Items.Add("512")
        cbSampleCount.Items.Add("1024")
        cbSampleCount.Items.Add("2048")
        ' Index 3 picks 512 samples; this selection raises cbSampleCount_SelectedIndexChanged, and
        ' Import does nothing until a format is also selected.
        cbSampleCount.SelectedIndex = 3
    End Sub

    Private Sub glSamples_CheckedItemsChanged(sender As Object, e As EventArgs) Handles glSamples.CheckedItemsChanged
        SetImportButton()
    End Sub

    Private Sub glSamples_SelectedIndexChanged(sender As Object, e As NiceListBox.ItemEventArgs) Handles glSamples.SelectedIndexChanged

        If e.Item Is Nothing Then
            moActiveWave = Nothing
        Else
            moActiveWave = DirectCast(e.Item, WaveAbstract)
        End If

        ' Raised on every selection change, carrying Nothing when the selection is cleared.
        RaiseEvent ActiveWaveChanged(Me, New IWaveContainerForm.ActiveWaveChangedEventArgs(moActiveWave))

    End Sub

    Private Sub glSamples_StartItemEdit(sender As GroupListBox, e As GroupListBox.ItemFeedbackEventArgs) Handles glSamples.StartItemEdit
        ' The group entry itself cannot be renamed; only waveform items may enter edit mode.
        e.Cancel = e.Item.Equals(mcSamples)
    End Sub

    Private Sub mnuPopup_Opening(sender As Object, e As CancelEventArgs) Handles mnuPopup.Opening

        ' The item under the context menu may be the group or nothing, so rename is offered only
        ' for a waveform, whose name then appears in the caption.
        tsmRename.Enabled = TypeOf Me.glSamples.ContextMenuItem Is WaveAbstract
        If tsmRename.Enabled Then
            tsmRename.Text = "Rename Waveform " & Me.glSamples.ContextMenuItem.Name
        Else
            tsmRename.Text = "Rename Waveform"
        End If

    End Sub

    Private Sub tsmRename_Click(sender As Object, e As EventArgs) Handles tsmRename.Click
        Me.glSamples.StartEdit(Me.glSamples.ContextMenuItem)
    End Sub

    Private Sub cbFileFormat_SelectedIndexChanged(sender As Object, e As NiceListBox.ItemEventArgs) Handles cbFileFormat.SelectedIndexChanged

        If e.Item Is Nothing Then
            cbSampleCount.Enabled = False
        Else
            ' Formats without a variable size do not use the sample count, so its combo and label
            ' are disabled for them.
            cbSampleCount.Enabled = DirectCast(e.Item, ImportFormat).VariableSize
            lblSampleCount.Enabled = DirectCast(e.Item, ImportFormat).VariableSize

            Import()
        End If

    End Sub

    Private Sub Import()

        If cbFileFormat.SelectedItem IsNot Nothing AndAlso cbSampleCount.SelectedItem IsNot Nothing Then

            Me.glSamples.BeginUpdate()
            ' Old results are cleared first, so a failed Read leaves the list empty rather than
            ' showing the previous file's waveforms.
            mcSamples.Clear()

            Me.UseWaitCursor = True

            Dim Format As ImportFormat = DirectCast(cbFileFormat.SelectedItem, ImportFormat)
            ' The sample count text is one of the listed values, e.g. "512" becomes 512 samples
            ' per waveform.
            If Format.Read(flImportPath.Text, CInt(cbSampleCount.Text)) Then
                For Each Waveform As WaveAbstract In Format.Waveforms
                    mcSamples.Add(Waveform, Nothing, Nothing)
                Next Waveform
            End If

            Me.UseWaitCursor = False

            ' Pairs with BeginUpdate so the list redraws once after all waveforms are added.
            Me.glSamples.EndUpdate()
            SetImportButton()
        End If

    End Sub

#End Region

End Class
