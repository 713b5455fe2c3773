Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' Works around Mono's settings provider, which writes an empty value for every setting
        ''' that still holds its default: setting each one to its own value before a save makes the
        ''' provider write that value.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each oProperty As Configuration.SettingsProperty In Properties
                Me(oProperty.Name) = Me(oProperty.Name)
            Next
        End Sub
    End Class
End Namespace
