Namespace My

    Partial Public NotInheritable Class MySettings

        ''' <summary>
        ''' Under Mono a setting that still holds its default is saved as an empty value, which then
        ''' fails to convert at the next start. Giving each setting its own value first makes the
        ''' save write every value.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each Setting As Global.System.Configuration.SettingsProperty In Me.Properties
                Me(Setting.Name) = Me(Setting.Name)
            Next
        End Sub

    End Class

End Namespace
