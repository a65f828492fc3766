Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' Mono's settings provider writes every setting on save, with an empty value for those still
        ''' at their defaults, which then read back as "" instead: each is set to its value first.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each prop As Configuration.SettingsProperty In Me.Properties
                Me(prop.Name) = Me(prop.Name)
            Next
        End Sub

    End Class

End Namespace
