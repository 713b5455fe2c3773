''' <summary>
''' Edits one primary wave, showing only the panels that can display or edit it.
''' </summary>
Public Class frmWaveEdit
    Inherits ToolTipForm
    Implements IWaveContainerForm

    'Keep all the wave edit controls here so it easy to iterate over them later
    Private mctlWaveEditControls() As IWaveEditControl _
        = {Me.WaveNameEdit, Me.WaveNoiseProperties, Me.WaveFormView, Me.WaveTransformEdit, Me.WaveSumEdit,
            Me.WaveEditButtons}

    Public Event ActiveWaveChanged As IWaveContainerForm.ActiveWaveChangedEventHandler _
        Implements IWaveContainerForm.ActiveWaveChanged

    Private WithEvents moWave As WaveAbstract 'the primary wave for editing'
    Private mbChanged As Boolean = False 'True iff the form has unsaved changes

    ''' <summary>
    ''' Constructs the form for editing the given wave.
    ''' </summary>
    ''' <param name="Wave">The wave to edit</param>
    Public Sub New(Wave As WaveAbstract)
        InitializeComponent()
        Me.Wave = Wave
    End Sub

    Public Property Wave As WaveAbstract
        Get
            Return moWave
        End Get

        Set(value As WaveAbstract)
            Me.SuspendLayout()
            moWave = value
            mbChanged = False
            SetFormText()
            If value IsNot Nothing Then Me.Icon = System.Drawing.Icon.FromHandle(WaveInfo.WaveFormIcon(moWave).GetHicon())

            ' With no wave every panel is detached and hidden.
            If value Is Nothing Then
                For Each ctl As Control In Me.Controls
                    If TypeOf ctl Is IWaveEditControl Then
                        Dim wavectl As IWaveEditControl = ctl

                        wavectl.Wave = Nothing
                        If wavectl.CanHaveSecondaryWave Then wavectl.SecondaryWave = Nothing
                        ctl.Visible = False
                    End If
                Next
            Else

                ' Each shown panel adds its height plus 1 pixel to the top padding. Name (30) and
                ' buttons (42) alone give 11 + 31 + 43 = 85.
                Dim height As Integer = Me.Padding.Top

                For Each ctl As Control In Me.Controls
                    If TypeOf ctl Is IWaveEditControl Then
                        Dim wavectl As IWaveEditControl = ctl

                        ' A panel is shown when it can either display or edit the wave; both
                        ' checks always run.
                        If wavectl.CanDisplay(moWave) Or wavectl.CanEdit(moWave) Then
                            wavectl.Wave = moWave
                            ctl.Visible = True
                            height += ctl.Height + 1
                        Else
                            wavectl.Wave = Nothing
                            ctl.Visible = False
                        End If
                    End If
                Next
                ' Pending messages are handled here, so other handlers can run before the setter
                ' finishes.
                System.Windows.Forms.Application.DoEvents()
                ' MinimumSize covers the whole window, so the title bar and borders are added.
                height += Me.Height - Me.ClientRectangle.Height
                Me.MinimumSize = New Size(540, height)

            End If

            Me.ResumeLayout()

            If Me.Visible Then
                Me.Height = Me.MinimumSize.Height
            End If

        End Set

    End Property

    Public ReadOnly Property ActiveWave As WaveAbstract Implements IWaveContainerForm.ActiveWave
        Get
            Return moWave
        End Get
    End Property


    Private Sub moWave_CalculationComplete(Sender As WaveAbstract, e As System.EventArgs) _
      Handles moWave.CalculationComplete
        mbChanged = True 'this keeps us from constantly recalculating waveforms
        'When nothing is changed.
        SetFormText()

    End Sub

    Private Sub moWave_ItemChanged(sender As IGroupItem, e As System.EventArgs) Handles moWave.ItemChanged
        mbChanged = True
        SetFormText()

    End Sub

    ''' <summary>
    ''' Sets the form text (including the '*' if unsaved changes are in place
    ''' </summary>
    Private Sub SetFormText()
        ' Gives e.g. "*Sine1 (Sine) - Waveform Editor". Without a wave the plain title is used and
        ' no '*' is shown.
        Dim sFormText As String = "Waveform Editor"

        If Not moWave Is Nothing Then
            sFormText = moWave.Name & " (" & moWave.FriendlyTypeName & ") - " & sFormText
            If mbChanged Then
                sFormText = "*" & sFormText
            End If
        End If

        Me.Text = sFormText

    End Sub

    ''' <summary>
    ''' Signals that some property of the wave has been changed.
    ''' This can be a change to original or edited waves before before or after 
    ''' save
    ''' </summary>
    ''' <param name="sender">The WaveEditControl that sent the notice</param>
    ''' <param name="e">Specifics of the change</param>
    Private Sub _WaveChanged(sender As IWaveEditControl,
               e As IWaveEditControl.WaveChangeEventArgs)

        Select Case e.Change

            Case JALVANO.IWaveEditControl.WaveChangeEventArgs.ChangeType.PrimaryWaveSaved
                mbChanged = False
                SetFormText()

            Case JALVANO.IWaveEditControl.WaveChangeEventArgs.ChangeType.PrimaryWaveChanged

                'Discard the changes to the current wave, then edit and monitor the new one
                moWave.Reset()
                ' The Reset above must come first, since after this moWave is the new wave. The
                ' assignment also moves the WithEvents handlers and clears the changed flag.
                Wave = e.NewWave

                RaiseEvent ActiveWaveChanged(Me,
                        New IWaveContainerForm.ActiveWaveChangedEventArgs(e.NewWave))

            Case JALVANO.IWaveEditControl.WaveChangeEventArgs.ChangeType.SecondaryWaveChanged

                'otherwise just update the controls
                For Each ctl As Control In Me.Controls
                    If TypeOf ctl Is IWaveEditControl Then
                        Dim wavectl As IWaveEditControl = ctl

                        If wavectl.CanHaveSecondaryWave And wavectl IsNot sender Then
                            wavectl.SecondaryWave = e.NewWave
                        End If
                    End If
                Next

        End Select
    End Sub

    ''' <summary>
    ''' Sets the waveeditcontrol change handler for all wave editing controls
    ''' </summary>
    Private Sub InitHandlers()
        Dim ctl As Control

        ' Only direct children of the form are hooked; panels nested inside other controls are
        ' not.
        For Each ctl In Me.Controls
            If TypeOf ctl Is IWaveEditControl Then
                AddHandler CType(ctl, IWaveEditControl).WaveChanged,
                    AddressOf _WaveChanged
            End If
        Next
    End Sub

    Private Sub frmWaveEdit_ClientSizeChanged(sender As Object, e As EventArgs) Handles Me.ClientSizeChanged
        ' The waveform view takes the space left below the buttons, less 1 pixel. A client height
        ' of 513 with buttons at 400 and 42 high gives a delta of 70. A negative delta shrinks the
        ' view.
        Dim delta As Integer = ClientRectangle.Height - WaveEditButtons.Top - _
                                WaveEditButtons.Height - 1
        WaveFormView.Height += delta

    End Sub

    Private Sub frmWaveEdit_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) _
      Handles Me.FormClosing
        Dim Result As MsgBoxResult

        ' Cancel keeps the form open, Yes saves through the buttons panel, and No discards the
        ' edits with Reset.
        If mbChanged Then
            Result = MsgBox("Do you want to save " & moWave.Name & " (" & moWave.FriendlyTypeName & ") ?",
                            MsgBoxStyle.YesNoCancel)
            Select Case Result
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                Case MsgBoxResult.Yes
                    WaveEditButtons.Save()
                Case Else
                    moWave.Reset()
            End Select
        End If
        ' A closed editor and its panels stop following the wave, which lives on in the library.
        If Not e.Cancel Then Wave = Nothing

    End Sub

    Private Sub frmWaveEdit_HandleCreated(sender As Object, e As EventArgs) Handles Me.HandleCreated
        InitHandlers()
    End Sub

    Private Sub frmWaveEdit_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            ' Shrinking the height raises ClientSizeChanged, which fits the waveform view to the
            ' new size.
            Me.Height = Me.MinimumSize.Height
        End If
    End Sub

End Class
