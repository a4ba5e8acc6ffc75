Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Microsoft.Web.WebUtil.com.lansavia.www
    
    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Event ActivateSMSServiceDealerCompleted As ActivateSMSServiceDealerCompletedEventHandler
        
        '''<remarks/>
        Public Event test11Completed As test11CompletedEventHandler
        
        '''<remarks/>
        Public Event setDNDSMSServiceCompleted As setDNDSMSServiceCompletedEventHandler
        
        '''<remarks/>
        Public Event removeDNDSMSServiceCompleted As removeDNDSMSServiceCompletedEventHandler
        
        '''<remarks/>
        Public Event getAllDNDActivatedCompanyCompleted As getAllDNDActivatedCompanyCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckLastRegistrationCompleted As CheckLastRegistrationCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckCDKeyCompleted As CheckCDKeyCompletedEventHandler
        
        '''<remarks/>
        Public Event testSMSCompleted As testSMSCompletedEventHandler
        
        '''<remarks/>
        Public Event getDomainDetailCompleted As getDomainDetailCompletedEventHandler
        
        '''<remarks/>
        Public Event getManCompleted As getManCompletedEventHandler
        
        '''<remarks/>
        Public Event getManNewCompleted As getManNewCompletedEventHandler
        
        '''<remarks/>
        Public Event getSMSSenderNameCompleted As getSMSSenderNameCompletedEventHandler
        
        '''<remarks/>
        Public Event setSMSSenderNameCompleted As setSMSSenderNameCompletedEventHandler
        
        '''<remarks/>
        Public Event DeleteSMSSenderNameCompleted As DeleteSMSSenderNameCompletedEventHandler
        
        '''<remarks/>
        Public Event getPayrollActivationDateCompleted As getPayrollActivationDateCompletedEventHandler
        
        '''<remarks/>
        Public Event getPayrollActiveModuleCompleted As getPayrollActiveModuleCompletedEventHandler
        
        '''<remarks/>
        Public Event getHeaderByIDCompleted As getHeaderByIDCompletedEventHandler
        
        '''<remarks/>
        Public Event getCustomerIDCompleted As getCustomerIDCompletedEventHandler
        
        '''<remarks/>
        Public Event VerifyADPCompleted As VerifyADPCompletedEventHandler
        
        '''<remarks/>
        Public Event GetGSTReturnDueDateCompleted As GetGSTReturnDueDateCompletedEventHandler
        
        '''<remarks/>
        Public Event GetActiveYearCompleted As GetActiveYearCompletedEventHandler
        
        '''<remarks/>
        Public Event ChangeCDKeyGSTCompleted As ChangeCDKeyGSTCompletedEventHandler
        
        '''<remarks/>
        Public Event CalculateTaxCompleted As CalculateTaxCompletedEventHandler
        
        '''<remarks/>
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPublicIPCompleted As GetPublicIPCompletedEventHandler
        
        '''<remarks/>
        Public Event CdkeyBlockCompleted As CdkeyBlockCompletedEventHandler
        
        '''<remarks/>
        Public Event GetPublicPortCompleted As GetPublicPortCompletedEventHandler
        
    End Class
    
End Namespace
