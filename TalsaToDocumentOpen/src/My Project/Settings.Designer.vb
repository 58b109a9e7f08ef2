Namespace My

    'My.Settings: ConfigFileNameMain names the configuration file; empty means cit_main.xml beside the program.
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public ReadOnly Property ConfigFileNameMain() As String
            Get
                Return CType(Me("ConfigFileNameMain"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.TalsaTo_DocumentOpen.My.MySettings
            Get
                Return Global.TalsaTo_DocumentOpen.My.MySettings.Default
            End Get
        End Property
    End Module

End Namespace
