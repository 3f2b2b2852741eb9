Namespace My

    ''' <summary>
    ''' SimFile: the embedded simulation I/O list (MillSimIo.CSV or LatheSimIO.CSV); the screen switches it.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), _
         Global.System.Configuration.DefaultSettingValueAttribute("MillSimIo.CSV")> _
        Public Property SimFile() As String
            Get
                Return CType(Me("SimFile"), String)
            End Get
            Set(value As String)
                Me("SimFile") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.Lorvelio_IO.My.MySettings
            Get
                Return Global.Lorvelio_IO.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
