Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The project's application settings; their values come from web.config.
    ''' </summary>
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=127.0.0.1,1433;Initial Catalog=TonesToText;User ID=callero;Password=callero")>  _
        Public ReadOnly Property TonesToTextConnectionString() As String
            Get
                Return CType(Me("TonesToTextConnectionString"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8080/tones/tones.asmx")>  _
        Public ReadOnly Property CalleRo_tones_tones() As String
            Get
                Return CType(Me("CalleRo_tones_tones"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.CalleRo.My.MySettings
            Get
                Return Global.CalleRo.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
