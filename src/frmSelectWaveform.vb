''' <summary>
''' Dialog that loads every category from Library.GetLib() into a sorted grouped list inside one
''' BeginUpdate/EndUpdate batch and exposes the chosen wave through SelectedItem.
''' </summary>
Public Class frmSelectWaveform

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        gcLibrary.BeginUpdate()
        gcLibrary.Sorted = True
        For Each cat As LibraryCategory In Library.GetLib()
            gcLibrary.Groups.Add(cat)
        Next
        gcLibrary.ContentAlignment = ContentAlignment.MiddleLeft
        gcLibrary.EndUpdate()
    End Sub


    Public Property SelectedItem As WaveAbstract
        Get
            Return gcLibrary.SelectedItem
        End Get
        Set(value As WaveAbstract)
            Dim g As IGroup = gcLibrary.ItemGroup(value)

            ' An item outside every group skips this step and is only selected.
            If g IsNot Nothing Then gcLibrary(g) = True

            gcLibrary.SelectedItem = value
        End Set
    End Property

    Private Sub nbOK_Click(sender As Object, e As EventArgs) Handles nbOK.Click
        ' Callers of ShowDialog read OK here before using SelectedItem.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
