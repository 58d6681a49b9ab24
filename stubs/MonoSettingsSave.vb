Namespace My

    ''' <summary>
    ''' Mono's settings provider saves every setting that was never set as an empty value, which the
    ''' next start then reads instead of the default. Under Mono only, each setting is set to its own
    ''' value before saving, so the file holds what the program reads; on Windows Save is unchanged.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings

        Public Overrides Sub Save()
            If Type.GetType("Mono.Runtime") IsNot Nothing Then
                For Each setting As Global.System.Configuration.SettingsProperty In Properties
                    Me(setting.Name) = Me(setting.Name)
                Next
            End If
            MyBase.Save()
        End Sub

    End Class
End Namespace
