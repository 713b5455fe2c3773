''' <summary>
''' A button that acts as a push button, a toggle, or a radio button, using the base Selected flag
''' as its checked state. Mouse clicks, mnemonics and PerformClick all reach OnClick. OnClick
''' updates Checked according to Style, copies DialogResult to the owning form, and then runs the
''' base click. Checking a radio button unchecks the other radio-style NiceButtons under the same
''' parent. The mnemonic underline follows the keyboard cue changes.
''' </summary>
Public Class NiceButton
    Inherits NiceControl
    Implements IButtonControl

#Region " Declarations "

    Public Enum NiceButtonStyle
        Standard = 0
        CheckButton = 1
        RadioButton = 2
    End Enum

#End Region

#Region " Constructor "

    Public Event CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()
        MyBase.New(NiceControl.ControlType.Button, True, Keys.Space)
        Me.DialogResult = Windows.Forms.DialogResult.None
        ' The hotkey underline is shown until a UI cue change hides it.
        Me.StringFormat.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
    End Sub

#End Region

#Region " Private variables "

    Private mStyle As NiceButtonStyle

#End Region

#Region " Properties "

    Public Property Style() As NiceButtonStyle
        Get
            Return Me.mStyle
        End Get
        Set(ByVal value As NiceButtonStyle)
            If value <> Me.mStyle Then
                Me.mStyle = value
                ' Switching to Standard clears the checked state; the Checked setter refuses every
                ' change while Standard.
                If Me.mStyle = NiceButtonStyle.Standard Then Me.Selected = False
                Me.Refresh()
            End If
        End Set
    End Property

    Public Property Checked() As Boolean
        Get
            Return Me.Selected
        End Get
        Set(ByVal value As Boolean)
            ' Assigning the current value raises no event.
            If value <> Me.Selected And Me.mStyle <> NiceButtonStyle.Standard Then
                Me.Selected = value
                ' Example: radio buttons A, B and C, with B checked. Checking A sets B to False,
                ' and B raises its own CheckedChanged. C is unchanged and raises nothing, and then
                ' A raises. Siblings turn off, not on, so their setters do not loop again.
                If Me.Style = NiceButtonStyle.RadioButton And Me.Parent IsNot Nothing And Me.Selected Then
                    For Each ctrl As Control In Me.Parent.Controls
                        If TypeOf ctrl Is NiceButton Then
                            Dim btnCtrl As NiceButton = CType(ctrl, NiceButton)
                            If Not btnCtrl Is Me And btnCtrl.Style = NiceButtonStyle.RadioButton Then btnCtrl.Checked = False
                        End If
                    Next
                End If
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

#End Region

#Region " Private methods "

    'Processes a mnemonic character.
    Protected Overrides Function ProcessMnemonic(ByVal charCode As Char) As Boolean
        ' Matches the character that follows "&" in the text, so "&Save" responds to S.
        If Control.IsMnemonic(charCode, Me.Text) Then
            Me.OnClick(EventArgs.Empty)
            Return True
        Else
            Return MyBase.ProcessMnemonic(charCode)
        End If
    End Function

    Protected Overrides Sub OnChangeUICues(ByVal e As System.Windows.Forms.UICuesEventArgs)
        If e.ChangeKeyboard Then
            If e.ShowKeyboard Then
                Me.StringFormat.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Show
            Else
                Me.StringFormat.HotkeyPrefix = Drawing.Text.HotkeyPrefix.Hide
            End If
            Me.Refresh()
        End If

        MyBase.OnChangeUICues(e)
    End Sub

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        ' A check button flips on every click. A radio button only turns on, so clicking one that
        ' is already checked leaves it checked.
        If Me.Style = NiceButtonStyle.CheckButton Then
            Me.Checked = Not Me.Checked
        ElseIf Me.Style = NiceButtonStyle.RadioButton And Not Me.Checked Then
            Me.Checked = True
        End If
        ' The button's DialogResult is copied on every click, including None.
        Me.FindForm().DialogResult = Me.DialogResult
        MyBase.OnClick(e)
    End Sub

#End Region

#Region " Public methods "

    Public Sub NotifyDefault(ByVal value As Boolean) Implements System.Windows.Forms.IButtonControl.NotifyDefault
    End Sub

    Public Sub PerformClick() Implements System.Windows.Forms.IButtonControl.PerformClick
        ' Goes through the same path as a real click, including the style handling and the
        ' DialogResult copy.
        Me.OnClick(System.EventArgs.Empty)
    End Sub

#End Region

#Region " IButtonControl "

    Public Property DialogResult() As System.Windows.Forms.DialogResult Implements System.Windows.Forms.IButtonControl.DialogResult

#End Region


End Class
