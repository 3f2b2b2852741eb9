Namespace My

    ''' <summary>
    ''' DatabasePath: the folder that holds the ApiLog2 database; a program's config sets it for its machine.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("D:\Program files\Lorvelio\LoggingService2")> _
        Public ReadOnly Property DatabasePath() As String
            Get
                Return CType(Me("DatabasePath"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.Lorvelio.Api.LogService.My.MySettings
            Get
                Return Global.Lorvelio.Api.LogService.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
