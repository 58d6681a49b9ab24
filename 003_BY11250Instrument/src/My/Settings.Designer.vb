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

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("500")> _
        Public Property Timeout() As String
            Get
                Return CType(Me("Timeout"), String)
            End Get
            Set(value As String)
                Me("Timeout") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("40")> _
        Public Property InterframeTime() As String
            Get
                Return CType(Me("InterframeTime"), String)
            End Get
            Set(value As String)
                Me("InterframeTime") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("1")> _
        Public Property Node_Read() As String
            Get
                Return CType(Me("Node_Read"), String)
            End Get
            Set(value As String)
                Me("Node_Read") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("1")> _
        Public Property Node_Write() As String
            Get
                Return CType(Me("Node_Write"), String)
            End Get
            Set(value As String)
                Me("Node_Write") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.BY11250_Instrument.My.MySettings
            Get
                Return Global.BY11250_Instrument.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
