Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The application settings of App.config's applicationSettings section: the URL of the
    ''' head-office web service that the Service1 proxy calls.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:18080/Service1.asmx")>
        Public ReadOnly Property TorsaNo_au_com_valtatia_wstime_Service1() As String
            Get
                Return CType(Me("TorsaNo_au_com_valtatia_wstime_Service1"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.TorsaNo.My.MySettings
            Get
                Return Global.TorsaNo.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
