Namespace My
    ' The updater's own settings (application scope). Their defaults stand here too, because the
    ' program points the configuration system at other programs' config files while it runs.
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ''' <summary>Address pinged to see whether the network is up.</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("127.0.0.1")>
        Public ReadOnly Property PingAdresi() As String
            Get
                Return CType(Me("PingAdresi"), String)
            End Get
        End Property

        ''' <summary>Base address of the update files (script.txt, guncel.rar, old/...).</summary>
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1/Erp12/")>
        Public ReadOnly Property GuncellemeAdresi() As String
            Get
                Return CType(Me("GuncellemeAdresi"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.guncelleme.My.MySettings
            Get
                Return Global.guncelleme.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
