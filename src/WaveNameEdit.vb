''' <summary>
''' User control that shows and edits the name of any wave, with a label prefixed by the wave's
''' friendly type name. Edits in the text box are written straight to the wave and reported through
''' WaveChanged. The wave's CalculationComplete and ItemChanged events copy a changed name back into
''' the box. Each direction first compares the box with the wave's name, so a sync in one direction
''' does not bounce back as a change.
''' </summary>
Public Class WaveNameEdit
    Implements IWaveEditControl

    Public Event WaveChanged As IWaveEditControl.WaveChangedEventHandler Implements IWaveEditControl.WaveChanged

    Public Function CanEdit(Wave As WaveAbstract) As Boolean Implements IWaveEditControl.CanEdit
        Return Wave.CanSetName
    End Function

    Public Function CanDisplay(Wave As WaveAbstract) As Boolean Implements IWaveEditControl.CanDisplay
        Return True
    End Function

    ''' <summary>
    ''' Declared WithEvents so that assigning a different wave moves the CalculationComplete and
    ''' ItemChanged handlers over to it.
    ''' </summary>
    Private WithEvents moWave As WaveAbstract

    Public Property Wave As WaveAbstract Implements IWaveEditControl.Wave
        Get
            Return moWave
        End Get
        Set(value As WaveAbstract)
            moWave = value

            ' With no wave, the box is emptied and disabled. Filling the box in either branch
            ' raises TextChanged, but the name comparison there stops it from writing back.
            If moWave Is Nothing Then
                lblName.Text = "Name:"
                txtName.Text = ""
                txtName.Enabled = False
            Else
                lblName.Text = moWave.FriendlyTypeName & " Name:"
                txtName.Text = moWave.Name
                txtName.Enabled = moWave.CanSetName
            End If

            ' Called by hand because the new label text can change the layout that the size
            ' handler computes.
            _SizeChanged(Me, EventArgs.Empty)
        End Set
    End Property
    Public ReadOnly Property CanHaveSecondaryWave As Boolean Implements IWaveEditControl.CanHaveSecondaryWave
        Get
            Return False
        End Get
    End Property
    Public Property SecondaryWave As WaveAbstract Implements IWaveEditControl.SecondaryWave
        Get
            Return Nothing
        End Get
        Set(value As WaveAbstract)
            ''NO OP
            Return
        End Set
    End Property

    Private Sub _SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged, MyBase.FontChanged
        WaveEditMetrics.AdjustHeight(Me, txtName.Height)
        WaveEditMetrics.ArrangeControl(txtName, lblName, WaveEditMetrics.AdjustWidthType.Width100)
    End Sub

    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        If moWave IsNot Nothing AndAlso txtName.Text <> moWave.Name Then
            moWave.Name = txtName.Text
            RaiseEvent WaveChanged(Me, New IWaveEditControl.WaveChangeEventArgs(IWaveEditControl.WaveChangeEventArgs.ChangeType.PrimaryWaveModified, moWave))
        End If
    End Sub

    Private Sub moWave_CalculationComplete(Sender As WaveAbstract, e As EventArgs) Handles moWave.CalculationComplete
        If moWave IsNot Nothing AndAlso txtName.Text <> moWave.Name Then
            txtName.Text = moWave.Name
        End If
    End Sub

    Private Sub moWave_ItemChanged(sender As IGroupItem, e As EventArgs) Handles moWave.ItemChanged
        If moWave IsNot Nothing AndAlso txtName.Text <> moWave.Name Then
            txtName.Text = moWave.Name
        End If
    End Sub

End Class
