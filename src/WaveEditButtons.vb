''' <summary>
''' A button strip for editing one wave. It holds the active wave and watches its events: Save
''' becomes enabled when the wave reports a finished calculation or a changed item. Saving writes
''' the wave and adds it to the library if it is not already there. A split button saves a new copy
''' or a new sample of the wave and raises WaveChanged with that new wave. The Wave property must be
''' set before Save or the split button is used, because both work on moWave.
''' </summary>
Public Class WaveEditButtons
    Implements IWaveEditControl

    Public Event WaveChanged As IWaveEditControl.WaveChangedEventHandler Implements IWaveEditControl.WaveChanged
    'Returns False if no Wave is given
    Public Function CanDisplay(Wave As WaveAbstract) As Boolean Implements IWaveEditControl.CanDisplay
        Return (Wave IsNot Nothing)
    End Function

    'Returns False if no Wave is given
    Public Function CanEdit(Wave As WaveAbstract) As Boolean Implements IWaveEditControl.CanEdit
        Return (Wave IsNot Nothing)
    End Function

    'False
    Public ReadOnly Property CanHaveSecondaryWave As Boolean Implements IWaveEditControl.CanHaveSecondaryWave
        Get
            Return False
        End Get
    End Property

    'Returns/Sets nothing
    Public Property SecondaryWave As WaveAbstract Implements IWaveEditControl.SecondaryWave
        Get
            Return Nothing
        End Get
        Set(value As WaveAbstract)
        End Set
    End Property

    'Returns/Sets the active Wave
    Private WithEvents moWave As WaveAbstract
    Public Property Wave As WaveAbstract Implements IWaveEditControl.Wave
        Get
            Return moWave
        End Get
        Set(value As WaveAbstract)
            moWave = value

            'prepare SaveAs menu
            sbSaveAs.Items.Clear()
            ' The copy item is offered only for waves that are neither WaveNoise nor WaveBasic,
            ' and the sample item only for waves that are not already a WaveSample, so the menu is
            ' rebuilt each time a wave is assigned.
            If (Not TypeOf moWave Is WaveNoise) And (Not TypeOf moWave Is WaveBasic) Then sbSaveAs.Items.Add(mItemAsCopy)
            If (Not TypeOf moWave Is WaveSample) Then sbSaveAs.Items.Add(mItemAsSample)
            sbSaveAs.SelectedItem = sbSaveAs.Items(0)

            ' Save starts disabled for a newly assigned wave and is enabled again by the
            ' CalculationComplete or ItemChanged handlers below.
            nbSave.Enabled = False
            nbClose.Enabled = True

        End Set
    End Property

    'some events
    Private Sub moWave_CalculationComplete(Sender As WaveAbstract, e As EventArgs) Handles moWave.CalculationComplete
        nbSave.Enabled = True
    End Sub

    Private Sub moWave_ItemChanged(sender As IGroupItem, e As EventArgs) Handles moWave.ItemChanged
        nbSave.Enabled = True
    End Sub

    'Layout
    Private Sub WaveEditButtons_ClientSizeChanged(sender As Object, e As EventArgs) Handles Me.ClientSizeChanged, Me.DockChanged, Me.FontChanged, Me.SizeChanged
        ' The strip's client height is set to the Save button's height plus the bottom padding.
        ' Close is then right-aligned, and Save sits SmallDistance to its left.
        WaveEditMetrics.AdjustHeight(Me, nbSave.Height)

        nbClose.Left = Me.ClientRectangle.Width - nbClose.Width
        nbSave.Left = nbClose.Left - nbSave.Width - WaveEditMetrics.SmallDistance

        sbSaveAs.Location = New Point(0, 0)
    End Sub

    Public Sub Save()
        moWave.Save()
        ' The Contains check keeps a wave that is saved repeatedly from being added to the library
        ' more than once.
        If Not Library.GetLib.Contains(moWave) Then Library.GetLib.Add(moWave)
        nbSave.Enabled = False
        RaiseEvent WaveChanged(Me, New IWaveEditControl.WaveChangeEventArgs(IWaveEditControl.WaveChangeEventArgs.ChangeType.PrimaryWaveSaved, moWave))
    End Sub


    Private Sub nbClose_Click(sender As Object, e As EventArgs) Handles nbClose.Click
        ' Closing the button strip closes whatever form hosts it.
        Me.FindForm.Close()
    End Sub

#Disable Warning IDE1006 ' Namensformat ist NAME_suffix oder suffix_NAME (code style analysis)
    Private Sub nbSave_Click(sender As Object, e As EventArgs) Handles nbSave.Click
        Save()
    End Sub
#Enable Warning IDE1006 ' Namensformat ist NAME_suffix oder suffix_NAME (code style analysis)
    Private mItemAsCopy As New SplitButton.SplitButtonItem("Save Copy", My.Resources.Action_SaveAs)
    Private mItemAsSample As New SplitButton.SplitButtonItem("Save as Sample", My.Resources.Action_SaveAsSample)
    Private Sub sbSaveAs_ItemClick(sender As Object, e As SplitButton.SplitButtonItemClickEventArgs) Handles sbSaveAs.ItemClick
        If mItemAsCopy Is e.Item Then
            ' The copy and the sample are new objects, so each is added to the library without a
            ' check. moWave itself stays unchanged, and listeners receive the new wave through
            ' PrimaryWaveChanged.
            Dim loCopy As WaveAbstract = moWave.Clone
            loCopy.Save()
            Library.GetLib.Add(loCopy)
            RaiseEvent WaveChanged(Me, New IWaveEditControl.WaveChangeEventArgs(IWaveEditControl.WaveChangeEventArgs.ChangeType.PrimaryWaveChanged, loCopy))
        ElseIf mItemAsSample Is e.Item Then
            Dim loSample As New WaveSample(moWave)
            loSample.Save()
            Library.GetLib.Add(loSample)
            RaiseEvent WaveChanged(Me, New IWaveEditControl.WaveChangeEventArgs(IWaveEditControl.WaveChangeEventArgs.ChangeType.PrimaryWaveChanged, loSample))
        End If
    End Sub
End Class
