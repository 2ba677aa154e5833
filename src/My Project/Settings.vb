Namespace My

    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' Mono graba vacios los valores que siguen en su valor por defecto, y se perderian (p. ej.
        ''' ruta_bd_h): se asignan todos antes de grabar.
        ''' </summary>
        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each propiedad As Global.System.Configuration.SettingsProperty In Me.Properties
                Me(propiedad.Name) = Me(propiedad.Name)
            Next
        End Sub

    End Class

End Namespace
