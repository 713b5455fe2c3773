Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' Shows the error; the application ends when the dialog is closed.
        ''' </summary>
        Private Sub MyApplication_UnhandledException(sender As Object, e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Call New frmException(e.Exception).ShowDialog()
        End Sub
    End Class
End Namespace
