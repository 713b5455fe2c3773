''' <summary>
''' Splash form with a two-line status label; setting Status clears SubStatus, so callers set Status
''' first, and each change repaints at once.
''' </summary>
Public Class frmSplash

	Private msStatus As String = ""
	Private msSubStatus As String = ""

	Public Property Status As String
		Get
			Return msStatus
		End Get
		Set(ByVal value As String)
			msStatus = value
			msSubStatus = ""
			ShowStatus()
		End Set
	End Property

	Public Property SubStatus As String
		Get
			Return msSubStatus
		End Get
		Set(ByVal value As String)
			msSubStatus = value
			ShowStatus()
		End Set
	End Property

	Private Sub ShowStatus()
		lblStatus.Text = msStatus + vbCrLf + msSubStatus
		' Refresh repaints synchronously, so the new text appears even while the UI thread is busy
		' with startup work.
		Me.Refresh()
	End Sub

	Private Sub frmSplash_Load(sender As Object, e As EventArgs) Handles Me.Load
		lblVersion.Text = Application.ProductVersion
	End Sub

End Class
