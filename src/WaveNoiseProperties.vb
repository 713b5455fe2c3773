''' <summary>
''' User control for editing a noise wave's flavour and integer seed. Setting Wave loads both values
''' into the combo box and the text box. User edits flow back into the wave, and each real change
''' raises WaveChanged with PrimaryWaveModified. Seed input is limited to digits at two points:
''' keystrokes are filtered as they are typed, and TextChanged strips anything else and caps the
''' value at Int32.MaxValue.
''' </summary>
Public Class WaveNoiseProperties
    Implements IWaveEditControl

    Public Event WaveChanged As IWaveEditControl.WaveChangedEventHandler Implements IWaveEditControl.WaveChanged

    Private moWave As WaveNoise

    ''' <summary>
    ''' Holds digits only, so a seed can never be entered as negative, whether typed or pasted.
    ''' </summary>
    Private msAllowedChars As String = "0123456789"

    Public Sub New()
        InitializeComponent()
        cbFlavour.DataSource = [Enum].GetValues(GetType(WaveNoise.NoiseFlavour))
    End Sub

    Public Function CanDisplay(Wave As WaveAbstract) As Boolean Implements IWaveEditControl.CanDisplay
        Return TypeOf Wave Is WaveNoise
    End Function

    Public Function CanEdit(Wave As WaveAbstract) As Boolean Implements IWaveEditControl.CanEdit
        Return TypeOf Wave Is WaveNoise
    End Function

    Public Property Wave As WaveAbstract Implements IWaveEditControl.Wave
        Get
            Return moWave
        End Get
        Set(value As WaveAbstract)
            ' A value that is not a WaveNoise, including Nothing, leaves the current wave and the
            ' fields as they were.
            If TypeOf value Is WaveNoise Then
                moWave = DirectCast(value, WaveNoise)
                ' Loading the fields raises the change handlers, but each one compares against the
                ' wave first, so no WaveChanged is raised.
                cbFlavour.SelectedItem = moWave.Flavour
                txtSeed.Text = moWave.Seed.ToString
            End If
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

    Private Sub txtSeed_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSeed.KeyPress
        ' Keys other than digits and control keys such as Backspace are dropped. Pasted text is
        ' filtered again in TextChanged.
        If Not (msAllowedChars.Contains(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then
            e.Handled = True
        End If
    End Sub

    Private mbInReCalc As Boolean

    Private Sub txtSeed_TextChanged(sender As Object, e As EventArgs) Handles txtSeed.TextChanged
        ' The flag stops the nested TextChanged, raised by assigning txtSeed.Text below, from
        ' re-entering this cleanup.
        If Not (mbInReCalc Or moWave Is Nothing) Then
            mbInReCalc = True
            Dim sValid As String = ""
            For index As Integer = 0 To txtSeed.Text.Length - 1
                If msAllowedChars.Contains(txtSeed.Text.Substring(index, 1)) Then
                    sValid &= txtSeed.Text.Substring(index, 1)
                End If
            Next

            ' For example, pasted text 12a3 becomes 123.
            If sValid <> txtSeed.Text Then
                txtSeed.Text = sValid
            End If

            ' An empty box leaves the seed as it was.
            If txtSeed.Text <> "" Then
                ' Parsed as Double because a long digit string can exceed Int32. For instance,
                ' 9999999999 is replaced by 2147483647 before CInt runs.
                If Double.Parse(txtSeed.Text) > System.Int32.MaxValue Then
                    txtSeed.Text = System.Int32.MaxValue.ToString
                End If

                If moWave.Seed <> CInt(txtSeed.Text) Then
                    moWave.Seed = CInt(txtSeed.Text)
                    RaiseEvent WaveChanged(Me, New IWaveEditControl.WaveChangeEventArgs(IWaveEditControl.WaveChangeEventArgs.ChangeType.PrimaryWaveModified, moWave))
                End If
            End If
            mbInReCalc = False
        End If
    End Sub

    Private Sub cbFlavour_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbFlavour.SelectedIndexChanged
        ' The combo holds the enum values supplied in the constructor, so Equals compares flavour
        ' values directly.
        If moWave IsNot Nothing AndAlso Not cbFlavour.SelectedItem.Equals(moWave.Flavour) Then
            moWave.Flavour = CType(cbFlavour.SelectedItem, WaveNoise.NoiseFlavour)
            RaiseEvent WaveChanged(Me, New IWaveEditControl.WaveChangeEventArgs(IWaveEditControl.WaveChangeEventArgs.ChangeType.PrimaryWaveModified, moWave))
        End If
    End Sub

    Private Sub WaveNoiseProperties_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged, MyBase.FontChanged
        WaveEditMetrics.AdjustHeight(Me, cbFlavour.Height)
        WaveEditMetrics.ArrangeControl(cbFlavour, lblFlavour, WaveEditMetrics.AdjustWidthType.Width50)
        ' Each control is positioned relative to one arranged before it, so the order of these
        ' calls matters.
        WaveEditMetrics.ArrangeControl(lblSeed, cbFlavour, True)
        WaveEditMetrics.ArrangeControl(txtSeed, lblSeed, WaveEditMetrics.AdjustWidthType.Width100)
    End Sub
End Class
