Namespace My

    'The user settings of the program, kept by ApplicationSettingsBase.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("COM1")> _
        Public Property PortaCOM() As String
            Get
                Return CType(Me("PortaCOM"), String)
            End Get
            Set(value As String)
                Me("PortaCOM") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("115200")> _
        Public Property Bitrate() As String
            Get
                Return CType(Me("Bitrate"), String)
            End Get
            Set(value As String)
                Me("Bitrate") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.BY11250_Config_Editor.My.MySettings
            Get
                Return Global.BY11250_Config_Editor.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
