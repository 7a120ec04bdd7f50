Namespace My

    Partial Friend NotInheritable Class MySettings

        ' Mono's settings provider writes an empty value for every setting that was not assigned
        ' in this run, so each loaded value is assigned once before it saves.
        Private Sub MySettings_SettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each v As System.Configuration.SettingsPropertyValue In Me.PropertyValues
                v.PropertyValue = v.PropertyValue
            Next
        End Sub

    End Class

End Namespace
