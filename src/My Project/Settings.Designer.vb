Namespace My
    <Global.System.Configuration.SettingsProviderAttribute(GetType(Global.System.Configuration.LocalFileSettingsProvider))> _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ' The folder that stands for the SQL Server holding the central WMS and WeatherDB databases.
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("SQLServer")> _
        Public ReadOnly Property SQLServer() As String
            Get
                Return CType(Me("SQLServer"), String)
            End Get
        End Property

        ' Client_Base or Server_Base.
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("Client_Base")> _
        Public ReadOnly Property AppType() As String
            Get
                Return CType(Me("AppType"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.CALTETRO.My.MySettings
            Get
                Return Global.CALTETRO.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
