Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("https://updates.example/downloads/")>
        Public ReadOnly Property DownloadFolder() As String
            Get
                Return CType(Me("DownloadFolder"), String)
            End Get
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.projAutoStartStop.My.MySettings
            Get
                Return Global.projAutoStartStop.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
