' A SOAP client proxy that inherits SoapHttpClientProtocol, so the base class does the HTTP
' transport and the XML serialization for a remote service. The constructor takes its endpoint URL
' from application settings. It then decides whether to send the caller's default Windows
' credentials, based on IsTrustedEndpoint. The Url and UseDefaultCredentials properties are
' shadowed and share the _useDefaultCredentialsSetExplicitly flag. Through that flag, moving from
' a trusted URL to an untrusted one turns default credentials off, unless the caller chose a
' credential setting. The class also holds an AuthHeader value and declares one callback field and
' one completion event per remote operation.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Microsoft.Web.WebUtil.com.lansavia.www
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="Service1Soap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these fields can hold a SendOrPostCallback, the delegate that takes one Object
        ''' state argument and that SynchronizationContext.Post and AsyncOperation.Post accept. All
        ''' of them start as Nothing.
        ''' </summary>
        Private _getReportDateWiseCallback As System.Threading.SendOrPostCallback
        
        Private _getReportMobileNumberwiseCallback As System.Threading.SendOrPostCallback
        
        Private _getReportMobileNumberwise1Callback As System.Threading.SendOrPostCallback
        
        Private _getReportTextwiseCallback As System.Threading.SendOrPostCallback
        
        Private _getReportTextwise1Callback As System.Threading.SendOrPostCallback
        
        Private _getReportNameWiseCallback As System.Threading.SendOrPostCallback
        
        Private _getReportNameWise1Callback As System.Threading.SendOrPostCallback
        
        Private _isValidUserCallback As System.Threading.SendOrPostCallback
        
        Private _isValidUserDVATCallback As System.Threading.SendOrPostCallback
        
        Private _newIsValidUserCallback As System.Threading.SendOrPostCallback
        
        Private _getEventCalanderCallback As System.Threading.SendOrPostCallback
        
        Private _getEventMasterCallback As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This is the backing store for AuthHeaderValue. It starts as Nothing and changes only
        ''' through that property, which accepts any value, Nothing included.
        ''' </summary>
        Private _authHeader As AuthHeader
        
        Private _activateSmsServiceDealerCallback As System.Threading.SendOrPostCallback
        
        Private _test11Callback As System.Threading.SendOrPostCallback
        
        Private _setDndSmsServiceCallback As System.Threading.SendOrPostCallback
        
        Private _removeDndSmsServiceCallback As System.Threading.SendOrPostCallback
        
        Private _getAllDndActivatedCompanyCallback As System.Threading.SendOrPostCallback
        
        Private _checkLastRegistrationCallback As System.Threading.SendOrPostCallback
        
        Private _checkCdKeyCallback As System.Threading.SendOrPostCallback
        
        Private _testSmsCallback As System.Threading.SendOrPostCallback
        
        Private _getDomainDetailCallback As System.Threading.SendOrPostCallback
        
        Private _getManCallback As System.Threading.SendOrPostCallback
        
        Private _getManNewCallback As System.Threading.SendOrPostCallback
        
        Private _getSmsSenderNameCallback As System.Threading.SendOrPostCallback
        
        Private _setSmsSenderNameCallback As System.Threading.SendOrPostCallback
        
        Private _deleteSmsSenderNameCallback As System.Threading.SendOrPostCallback
        
        Private _getPayrollActivationDateCallback As System.Threading.SendOrPostCallback
        
        Private _getPayrollActiveModuleCallback As System.Threading.SendOrPostCallback
        
        Private _getHeaderByIdCallback As System.Threading.SendOrPostCallback
        
        Private _getCustomerIdCallback As System.Threading.SendOrPostCallback
        
        Private _verifyAdpCallback As System.Threading.SendOrPostCallback
        
        Private _gstReturnDueDateCallback As System.Threading.SendOrPostCallback
        
        Private _activeYearCallback As System.Threading.SendOrPostCallback
        
        Private _changeCdKeyGstCallback As System.Threading.SendOrPostCallback
        
        Private _calculateTaxCallback As System.Threading.SendOrPostCallback
        
        Private _helloWorldCallback As System.Threading.SendOrPostCallback
        
        Private _publicIpCallback As System.Threading.SendOrPostCallback
        
        Private _cdkeyBlockCallback As System.Threading.SendOrPostCallback
        
        Private _publicPortCallback As System.Threading.SendOrPostCallback
        
        Private _updatePublicIpCallback As System.Threading.SendOrPostCallback
        
        Private _chkstCallback As System.Threading.SendOrPostCallback
        
        Private _ogCallback As System.Threading.SendOrPostCallback
        
        Private _checkCdKeyGstCallback As System.Threading.SendOrPostCallback
        
        Private _sendMailCallback As System.Threading.SendOrPostCallback
        
        Private _bindPatchProductCallback As System.Threading.SendOrPostCallback
        
        Private _sendMailMessageCallback As System.Threading.SendOrPostCallback
        
        Private _updateSetupDownloadRequestCallback As System.Threading.SendOrPostCallback
        
        Private _saveDetailExtCallback As System.Threading.SendOrPostCallback
        
        Private _saveDetailCallback As System.Threading.SendOrPostCallback
        
        Private _checkDCallback As System.Threading.SendOrPostCallback
        
        Private _createSetupDownloadRequestCallback As System.Threading.SendOrPostCallback
        
        Private _checkRequestCallback As System.Threading.SendOrPostCallback
        
        Private _getSrvDateCallback As System.Threading.SendOrPostCallback
        
        Private _getNewsCallback As System.Threading.SendOrPostCallback
        
        Private _getHashCallback As System.Threading.SendOrPostCallback
        
        Private _checkLicPeriodCallback As System.Threading.SendOrPostCallback
        
        Private _checkModuleCallback As System.Threading.SendOrPostCallback
        
        Private _checkSrvNewCallback As System.Threading.SendOrPostCallback
        
        Private _checkValidityForTDCallback As System.Threading.SendOrPostCallback
        
        Private _updateValidityForTDCallback As System.Threading.SendOrPostCallback
        
        Private _checkValidityCallback As System.Threading.SendOrPostCallback
        
        Private _checkSrvCallback As System.Threading.SendOrPostCallback
        
        Private _checkSrvGenCallback As System.Threading.SendOrPostCallback
        
        Private _getMsgDetailNewCallback As System.Threading.SendOrPostCallback
        
        Private _getMsgDetailCallback As System.Threading.SendOrPostCallback
        
        Private _getVerDetailCallback As System.Threading.SendOrPostCallback
        
        Private _getPayDetailCallback As System.Threading.SendOrPostCallback
        
        Private _getPayDetailWebCallback As System.Threading.SendOrPostCallback
        
        Private _getSigCallback As System.Threading.SendOrPostCallback
        
        Private _getSigFromByteCallback As System.Threading.SendOrPostCallback
        
        Private _getCusIDCallback As System.Threading.SendOrPostCallback
        
        Private _activateSapb1LicCallback As System.Threading.SendOrPostCallback
        
        Private _checkSapb1LicCallback As System.Threading.SendOrPostCallback
        
        Private _checkSapb1DSCStatusCallback As System.Threading.SendOrPostCallback
        
        Private _activateFinSysLicCallback As System.Threading.SendOrPostCallback
        
        Private _checkFinSysDSCStatusCallback As System.Threading.SendOrPostCallback
        
        Private _checkFinSysLicCallback As System.Threading.SendOrPostCallback
        
        Private _getServerCallback As System.Threading.SendOrPostCallback
        
        Private _sendAllMailCallback As System.Threading.SendOrPostCallback
        
        Private _sendAllMailWithTableCallback As System.Threading.SendOrPostCallback
        
        Private _addAllMailsCallback As System.Threading.SendOrPostCallback
        
        Private _getClientCallback As System.Threading.SendOrPostCallback
        
        Private _insertBVATFeedBackCallback As System.Threading.SendOrPostCallback
        
        Private _insertDemoFeedbackCallback As System.Threading.SendOrPostCallback
        
        Private _getBalanceSMSCallback As System.Threading.SendOrPostCallback
        
        Private _newGetBalanceSMSCallback As System.Threading.SendOrPostCallback
        
        Private _sendBulkSMSWithoutDeleteCallback As System.Threading.SendOrPostCallback
        
        Private _sendBulkSMSWithoutDeletenewCallback As System.Threading.SendOrPostCallback
        
        Private _activateSenderIDCallback As System.Threading.SendOrPostCallback
        
        Private _sendBulkSMSCallback As System.Threading.SendOrPostCallback
        
        Private _sendPendingSMSNewCallback As System.Threading.SendOrPostCallback
        
        Private _sendPendingSMSCallback As System.Threading.SendOrPostCallback
        
        Private _getPendingSMSCallback As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This flag is True once credential handling is settled and must not change automatically
        ''' when Url changes. It becomes True on any assignment through the shadowing
        ''' UseDefaultCredentials setter, or in the constructor when the configured URL is not
        ''' trusted. It is False only after the constructor has turned default credentials on for a
        ''' trusted URL itself.
        ''' </summary>
        Private _useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            ' The base constructor runs before anything else, so the base protocol object exists
            ' before its Url and credentials are set.
            MyBase.New
            ' This assignment goes through the shadowing Url setter while the flag still holds its
            ' Boolean default of False, so the setter's credential check runs against whatever
            ' MyBase.Url was before this line.
            Me.Url = My.MySettings.Default.Microsoft_Web_WebUtilClient_com_webtelelectrosoft_www_Service1
            ' For a trusted URL, default credentials are turned on but marked as not chosen by the
            ' caller. A later move to an untrusted URL can then turn them off again.
            If (Me.IsTrustedEndpoint(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' This reset must come after the line above, because that assignment goes through
                ' the shadowing setter, which sets the flag to True. If the two lines were
                ' swapped, the flag would stay True and a later Url change would keep sending
                ' default credentials.
                Me._useDefaultCredentialsSetExplicitly = false
            Else
                ' For an untrusted starting URL, UseDefaultCredentials keeps its base value, and
                ' later Url changes never alter it automatically.
                Me._useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' This property holds the AuthHeader value with no validation or copying. Reads return the
        ''' same reference that was last assigned.
        ''' </summary>
        Public Property AuthHeaderValue() As AuthHeader
            Get
                Return Me._authHeader
            End Get
            Set
                Me._authHeader = value
            End Set
        End Property
        
        ''' <summary>
        ''' Because the property is declared Shadows rather than Overrides, code that reaches this
        ''' object through a SoapHttpClientProtocol-typed reference uses the base Url. That path
        ''' skips the credential check below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the current URL is trusted, the caller never set
                ' credentials, and the new URL is not trusted. For example, suppose the
                ' constructor found a trusted URL, leaving the flag False, and the caller then
                ' assigns an untrusted URL: credentials are turned off. Moving between two trusted
                ' URLs, or any change after an explicit UseDefaultCredentials assignment, leaves
                ' them as they are.
                If (((Me.IsTrustedEndpoint(MyBase.Url) = true)  _
                            AndAlso (Me._useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsTrustedEndpoint(value) = false)) Then
                    ' This writes through MyBase rather than Me. The shadowing setter would set
                    ' the flag to True and block any later automatic change.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new URL is stored only after the check, because the check reads the old URL
                ' from MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' The shadowing is there so that any caller assignment is recorded as explicit, even one
        ''' that writes the value already in place.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once this flag is set here, nothing in this class sets it back to False, so the
                ' Url setter no longer touches credentials.
                Me._useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' These are completion events, one per operation name, and each is typed by its own
        ''' handler delegate. Callers attach handlers with AddHandler or a WithEvents variable and
        ''' Handles.
        ''' </summary>
        Public Event getReportDateWiseCompleted As getReportDateWiseCompletedEventHandler
        
        Public Event getReportMobileNumberwiseCompleted As getReportMobileNumberwiseCompletedEventHandler
        
        Public Event getReportMobileNumberwise1Completed As getReportMobileNumberwise1CompletedEventHandler
        
        Public Event getReportTextwiseCompleted As getReportTextwiseCompletedEventHandler
        
        Public Event getReportTextwise1Completed As getReportTextwise1CompletedEventHandler
        
        Public Event getReportNameWiseCompleted As getReportNameWiseCompletedEventHandler
        
        Public Event getReportNameWise1Completed As getReportNameWise1CompletedEventHandler
        
        Public Event IsValidUserCompleted As IsValidUserCompletedEventHandler
        
        Public Event IsValidUserDVATCompleted As IsValidUserDVATCompletedEventHandler
        
        Public Event NewIsValidUserCompleted As NewIsValidUserCompletedEventHandler
        
        Public Event getEventCalanderCompleted As getEventCalanderCompletedEventHandler
        
        Public Event getEventMasterCompleted As getEventMasterCompletedEventHandler
        
    End Class
    
End Namespace
