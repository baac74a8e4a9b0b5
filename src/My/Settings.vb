Namespace My

    Partial Friend NotInheritable Class MySettings

        ' Mono's settings provider writes a setting that still holds its default as an empty value,
        ' so each one is given its own value before a save: then its value is written.
        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each p As System.Configuration.SettingsProperty In Properties
                Me(p.Name) = Me(p.Name)
            Next
        End Sub

    End Class
End Namespace
