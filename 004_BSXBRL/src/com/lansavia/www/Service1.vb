' Acts as a SOAP-over-HTTP client for a remote web service by inheriting SoapHttpClientProtocol
' and binding to the Service1Soap binding. The constructor reads the endpoint address from
' application settings. When IsAllowedUrl accepts that address, the constructor turns on the
' credentials of the current security context. The shadowing Url and UseDefaultCredentials
' properties share the _useDefaultCredentialsSet flag. Through it, credentials switched on
' automatically are dropped when the endpoint moves to an address IsAllowedUrl rejects, while a
' value the caller set is left alone. Per-operation SendOrPostCallback fields, an AuthHeader slot
' and completion events hold the remaining per-instance state.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.lansavia.www

    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.ComponentModel.DesignerCategoryAttribute("code"),
     System.Web.Services.WebServiceBindingAttribute(Name:="Service1Soap", [Namespace]:="http://tempuri.org/"),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>
    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Each SendOrPostCallback field here is a delegate slot of the kind
        ''' SynchronizationContext.Post accepts. Each starts as Nothing until assigned. Some are
        ''' named after operations and the rest only by a running number, so the number says nothing
        ''' about which operation a slot belongs to.
        ''' </summary>
        Private _completedCallback001 As System.Threading.SendOrPostCallback

        Private _completedCallback002 As System.Threading.SendOrPostCallback

        Private _completedCallback003 As System.Threading.SendOrPostCallback

        Private _completedCallback004 As System.Threading.SendOrPostCallback

        Private _completedCallback005 As System.Threading.SendOrPostCallback

        Private _completedCallback006 As System.Threading.SendOrPostCallback

        Private _completedCallback007 As System.Threading.SendOrPostCallback

        Private _completedCallback008 As System.Threading.SendOrPostCallback

        Private _completedCallback009 As System.Threading.SendOrPostCallback

        Private _completedCallback010 As System.Threading.SendOrPostCallback

        Private _completedCallback011 As System.Threading.SendOrPostCallback

        Private _completedCallback012 As System.Threading.SendOrPostCallback

        Private _completedCallback013 As System.Threading.SendOrPostCallback

        Private _completedCallback014 As System.Threading.SendOrPostCallback

        Private _completedCallback015 As System.Threading.SendOrPostCallback

        Private _completedCallback016 As System.Threading.SendOrPostCallback

        Private _completedCallback017 As System.Threading.SendOrPostCallback

        Private _completedCallback018 As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Backing store for AuthHeaderValue. It is Nothing until a caller assigns a header, and
        ''' the property hands back the same reference it was given.
        ''' </summary>
        Private _authHeader As AuthHeader

        Private _activateSMSServiceDealerCallback As System.Threading.SendOrPostCallback

        Private _completedCallback020 As System.Threading.SendOrPostCallback

        Private _completedCallback021 As System.Threading.SendOrPostCallback

        Private _completedCallback022 As System.Threading.SendOrPostCallback

        Private _completedCallback023 As System.Threading.SendOrPostCallback

        Private _completedCallback024 As System.Threading.SendOrPostCallback

        Private _completedCallback025 As System.Threading.SendOrPostCallback

        Private _completedCallback026 As System.Threading.SendOrPostCallback

        Private _completedCallback027 As System.Threading.SendOrPostCallback

        Private _completedCallback028 As System.Threading.SendOrPostCallback

        Private _completedCallback029 As System.Threading.SendOrPostCallback

        Private _completedCallback030 As System.Threading.SendOrPostCallback

        Private _completedCallback031 As System.Threading.SendOrPostCallback

        Private _completedCallback032 As System.Threading.SendOrPostCallback

        Private _completedCallback033 As System.Threading.SendOrPostCallback

        Private _completedCallback034 As System.Threading.SendOrPostCallback

        Private _completedCallback035 As System.Threading.SendOrPostCallback

        Private _completedCallback036 As System.Threading.SendOrPostCallback

        Private _completedCallback037 As System.Threading.SendOrPostCallback

        Private _completedCallback038 As System.Threading.SendOrPostCallback

        Private _activeYearCallback As System.Threading.SendOrPostCallback

        Private _changeCdKeyGstCallback As System.Threading.SendOrPostCallback

        Private _calculateTaxCallback As System.Threading.SendOrPostCallback

        Private _calculateTaxoldCallback As System.Threading.SendOrPostCallback

        Private _completedCallback043 As System.Threading.SendOrPostCallback

        Private _activationDateCallback As System.Threading.SendOrPostCallback

        Private _completedCallback045 As System.Threading.SendOrPostCallback

        Private _bannerCallback As System.Threading.SendOrPostCallback

        Private _completedCallback047 As System.Threading.SendOrPostCallback

        Private _completedCallback048 As System.Threading.SendOrPostCallback

        Private _completedCallback049 As System.Threading.SendOrPostCallback

        Private _completedCallback050 As System.Threading.SendOrPostCallback

        Private _completedCallback051 As System.Threading.SendOrPostCallback

        Private _cdkeyBlockCallback As System.Threading.SendOrPostCallback

        Private _completedCallback053 As System.Threading.SendOrPostCallback

        Private _completedCallback054 As System.Threading.SendOrPostCallback

        Private _chkstCallback As System.Threading.SendOrPostCallback

        Private _completedCallback056 As System.Threading.SendOrPostCallback

        Private _checkCDKeyGSTCallback As System.Threading.SendOrPostCallback

        Private _completedCallback058 As System.Threading.SendOrPostCallback

        Private _bindPatchProductMasterCallback As System.Threading.SendOrPostCallback

        Private _completedCallback060 As System.Threading.SendOrPostCallback

        Private _completedCallback061 As System.Threading.SendOrPostCallback

        Private _completedCallback062 As System.Threading.SendOrPostCallback

        Private _completedCallback063 As System.Threading.SendOrPostCallback

        Private _completedCallback064 As System.Threading.SendOrPostCallback

        Private _completedCallback065 As System.Threading.SendOrPostCallback

        Private _completedCallback066 As System.Threading.SendOrPostCallback

        Private _completedCallback067 As System.Threading.SendOrPostCallback

        Private _completedCallback068 As System.Threading.SendOrPostCallback

        Private _completedCallback069 As System.Threading.SendOrPostCallback

        Private _completedCallback070 As System.Threading.SendOrPostCallback

        Private _completedCallback071 As System.Threading.SendOrPostCallback

        Private _completedCallback072 As System.Threading.SendOrPostCallback

        Private _completedCallback073 As System.Threading.SendOrPostCallback

        Private _completedCallback074 As System.Threading.SendOrPostCallback

        Private _completedCallback075 As System.Threading.SendOrPostCallback

        Private _completedCallback076 As System.Threading.SendOrPostCallback

        Private _completedCallback077 As System.Threading.SendOrPostCallback

        Private _completedCallback078 As System.Threading.SendOrPostCallback

        Private _completedCallback079 As System.Threading.SendOrPostCallback

        Private _completedCallback080 As System.Threading.SendOrPostCallback

        Private _completedCallback081 As System.Threading.SendOrPostCallback

        Private _checkSrvCallback As System.Threading.SendOrPostCallback

        Private _checkSrvGenCallback As System.Threading.SendOrPostCallback

        Private _completedCallback084 As System.Threading.SendOrPostCallback

        Private _completedCallback085 As System.Threading.SendOrPostCallback

        Private _completedCallback086 As System.Threading.SendOrPostCallback

        Private _completedCallback087 As System.Threading.SendOrPostCallback

        Private _completedCallback088 As System.Threading.SendOrPostCallback

        Private _completedCallback089 As System.Threading.SendOrPostCallback

        Private _completedCallback090 As System.Threading.SendOrPostCallback

        Private _completedCallback091 As System.Threading.SendOrPostCallback

        Private _completedCallback092 As System.Threading.SendOrPostCallback

        Private _activateSapb1LicCallback As System.Threading.SendOrPostCallback

        Private _checkSapb1LicCallback As System.Threading.SendOrPostCallback

        Private _checkSapb1DscStatusCallback As System.Threading.SendOrPostCallback

        Private _activateFinSysLicCallback As System.Threading.SendOrPostCallback

        Private _checkFinSysDscStatusCallback As System.Threading.SendOrPostCallback

        Private _checkFinSysLicCallback As System.Threading.SendOrPostCallback

        Private _completedCallback099 As System.Threading.SendOrPostCallback

        Private _completedCallback100 As System.Threading.SendOrPostCallback

        Private _completedCallback101 As System.Threading.SendOrPostCallback

        Private _addAllMailsCallback As System.Threading.SendOrPostCallback

        Private _completedCallback103 As System.Threading.SendOrPostCallback

        Private _completedCallback104 As System.Threading.SendOrPostCallback

        Private _completedCallback105 As System.Threading.SendOrPostCallback

        Private _completedCallback106 As System.Threading.SendOrPostCallback

        Private _completedCallback107 As System.Threading.SendOrPostCallback

        Private _completedCallback108 As System.Threading.SendOrPostCallback

        Private _completedCallback109 As System.Threading.SendOrPostCallback

        Private _activateSenderIDCallback As System.Threading.SendOrPostCallback

        Private _completedCallback111 As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' False means default credentials were switched on by the constructor rather than chosen
        ''' by the caller. True means either the caller assigned UseDefaultCredentials or the
        ''' constructor found the settings address not allowed. The Url setter may switch
        ''' credentials off only while this is False.
        ''' </summary>
        Private _useDefaultCredentialsSet As Boolean

        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url runs the shadowing setter below, not the base one, while
            ' _useDefaultCredentialsSet still holds its default of False.
            Me.Url = Global.BSXBRL.My.MySettings.Default.WXBRL_com_lansavia_www_Service1
            ' Example: if the settings address is accepted by IsAllowedUrl, UseDefaultCredentials
            ' ends up True and the flag False. If the address is rejected, credentials are left
            ' untouched and the flag is True, so later Url changes never alter them.
            If (Me.IsAllowedUrl(Me.Url) = True) Then
                ' This goes through the shadowing setter, which sets the flag to True as a side
                ' effect. The order matters: the following statement must put the flag back to
                ' False so the choice counts as automatic rather than the caller's.
                Me.UseDefaultCredentials = True
                Me._useDefaultCredentialsSet = False
            Else
                Me._useDefaultCredentialsSet = True
            End If
        End Sub

        ''' <summary>
        ''' Plain get and set with no checks or copying. Assigning Nothing is accepted and simply
        ''' clears the stored header.
        ''' </summary>
        Public Property AuthHeaderValue() As AuthHeader
            Get
                Return Me._authHeader
            End Get
            Set
                Me._authHeader = Value
            End Set
        End Property

        ''' <summary>
        ''' Declared Shadows, not Overrides. Only calls made through a Service1-typed reference run
        ''' this setter. A reference typed as SoapHttpClientProtocol reaches the base Url directly
        ''' and skips the credential check.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three tests must hold: the old address is allowed, credentials are still the
                ' automatic choice, and the new address is rejected. Example: constructed on an
                ' allowed address, then Url set to a rejected one, credentials become False.
                ' Setting Url back to an allowed address does not turn them on again, because this
                ' setter only ever clears them.
                If (((Me.IsAllowedUrl(MyBase.Url) = True) _
                            AndAlso (Me._useDefaultCredentialsSet = False)) _
                            AndAlso (Me.IsAllowedUrl(Value) = False)) Then
                    ' Writes MyBase directly so the flag stays False. Going through the shadowing
                    ' property would mark this as a caller choice and block later automatic
                    ' handling.
                    MyBase.UseDefaultCredentials = False
                End If
                ' The address is stored in every case; only the credential change above depends on
                ' the checks.
                MyBase.Url = Value
            End Set
        End Property

        ''' <summary>
        ''' Any assignment here, True or False, marks the choice as the caller's. From then on the
        ''' Url setter leaves credentials alone whatever addresses follow.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = Value
                Me._useDefaultCredentialsSet = True
            End Set
        End Property

        ''' <summary>
        ''' Completion events, each typed by its own handler delegate named after the operation.
        ''' Subscribers attach handlers here to be told when the matching call finishes.
        ''' </summary>
        Public Event SendPendingSMSNewCompleted As SendPendingSMSNewCompletedEventHandler

        Public Event SendPendingSMSCompleted As SendPendingSMSCompletedEventHandler

        Public Event GetPendingSMSCompleted As GetPendingSMSCompletedEventHandler

        Public Event newGetPendingSMSCompleted As newGetPendingSMSCompletedEventHandler

        Public Event UpdateSMSCreditCompleted As UpdateSMSCreditCompletedEventHandler

        Public Event getReportDateWiseCompleted As getReportDateWiseCompletedEventHandler

        Public Event getReportDateWise1Completed As getReportDateWise1CompletedEventHandler

        Public Event getReportMobileNumberwiseCompleted As getReportMobileNumberwiseCompletedEventHandler

        Public Event getReportMobileNumberwise1Completed As getReportMobileNumberwise1CompletedEventHandler

    End Class

End Namespace
