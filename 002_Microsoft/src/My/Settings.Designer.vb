Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The library's settings: the address of the licence web service, pointed at this machine.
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
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8091/Service1.asmx")>
        Public ReadOnly Property Microsoft_Web_WebUtilClient_com_webtelelectrosoft_www_Service1() As String
            Get
                Return CType(Me("Microsoft_Web_WebUtilClient_com_webtelelectrosoft_www_Service1"), String)
            End Get
        End Property
    End Class
End Namespace
