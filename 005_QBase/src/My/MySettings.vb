Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' Every value is set again before a save: Mono writes a value that was only read from its
        ''' default as an empty text, which a colour, font, date or number can't be read back from.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each v As System.Configuration.SettingsPropertyValue In Me.PropertyValues
                v.PropertyValue = v.PropertyValue
            Next
        End Sub

    End Class

End Namespace
