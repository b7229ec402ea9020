Namespace My

    ''' <summary>
    ''' Under Mono a setting that still holds its default is written out as an empty value, which
    ''' reads back at the next start as "" (StartNumber, so nudPlaces gets 0) or as no number at
    ''' all. Before each save, every default is set as a value of its own, so it is written as it is.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings

        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each value As Global.System.Configuration.SettingsPropertyValue In Me.PropertyValues
                ' Reading the value first loads it, so that a setting never read is seen as default too.
                Dim current As Object = value.PropertyValue
                If value.UsingDefaultValue Then value.PropertyValue = current
            Next
        End Sub

    End Class
End Namespace
