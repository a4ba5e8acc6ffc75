Option Strict On
Option Explicit On

' The program's settings. The two web-service addresses point at this machine.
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
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8091/Service1.asmx")>
        Public ReadOnly Property WXBRL_com_lansavia_www_Service1() As String
            Get
                Return CType(Me("WXBRL_com_lansavia_www_Service1"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),
         Global.System.Configuration.DefaultSettingValueAttribute("http://127.0.0.1:8092/WebHelpService.asmx")>
        Public ReadOnly Property BSXBRL_WebHelpService_WebHelpService() As String
            Get
                Return CType(Me("BSXBRL_WebHelpService_WebHelpService"), String)
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property AfRw() As Integer
            Get
                Return CType(Me("AfRw"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("AfRw") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property AfCl() As Integer
            Get
                Return CType(Me("AfCl"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("AfCl") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property LabelCol() As Integer
            Get
                Return CType(Me("LabelCol"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("LabelCol") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property LvlOfRounding() As Integer
            Get
                Return CType(Me("LvlOfRounding"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("LvlOfRounding") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property AutoFill() As Boolean
            Get
                Return CType(Me("AutoFill"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("AutoFill") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property TEMPLATE_TYPE() As Boolean
            Get
                Return CType(Me("TEMPLATE_TYPE"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("TEMPLATE_TYPE") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property TEMPLATE_EXCEL() As Boolean
            Get
                Return CType(Me("TEMPLATE_EXCEL"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("TEMPLATE_EXCEL") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property TEMPLATE_ADJUSTMENT() As Boolean
            Get
                Return CType(Me("TEMPLATE_ADJUSTMENT"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("TEMPLATE_ADJUSTMENT") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property TEMPLATE_ADJEXCEL() As Boolean
            Get
                Return CType(Me("TEMPLATE_ADJEXCEL"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("TEMPLATE_ADJEXCEL") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property TEMPLATE_Form_Status() As Integer
            Get
                Return CType(Me("TEMPLATE_Form_Status"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("TEMPLATE_Form_Status") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property DEFAULTREVWORDVIEW() As Integer
            Get
                Return CType(Me("DEFAULTREVWORDVIEW"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("DEFAULTREVWORDVIEW") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property DEFAULTEXCELWORKVIEW() As Integer
            Get
                Return CType(Me("DEFAULTEXCELWORKVIEW"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("DEFAULTEXCELWORKVIEW") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property ToAny_Item() As String
            Get
                Return CType(Me("ToAny_Item"), String)
            End Get
            Set(ByVal value As String)
                Me("ToAny_Item") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute()>
        Public Property thesaurusDB() As Global.System.Data.DataSet
            Get
                Return CType(Me("thesaurusDB"), Global.System.Data.DataSet)
            End Get
            Set(ByVal value As Global.System.Data.DataSet)
                Me("thesaurusDB") = value
            End Set
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>
        Friend ReadOnly Property Settings() As Global.BSXBRL.My.MySettings
            Get
                Return Global.BSXBRL.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
