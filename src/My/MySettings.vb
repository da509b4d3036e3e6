Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' Mono schreibt beim Speichern Einstellungen, die noch auf ihrem Standardwert stehen, als leeren
        ''' Text in die user.config; nach dem nächsten Start stünde dann "" statt des Standardwerts darin.
        ''' Deshalb wird jeder Standardwert vor dem Speichern ausdrücklich gesetzt.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each wert As System.Configuration.SettingsPropertyValue In PropertyValues
                Dim inhalt = wert.PropertyValue
                If wert.UsingDefaultValue Then wert.PropertyValue = inhalt
            Next
        End Sub

    End Class

End Namespace
