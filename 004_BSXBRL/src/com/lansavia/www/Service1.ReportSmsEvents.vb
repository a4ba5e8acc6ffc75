Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.lansavia.www
    
    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each event here is the completion notice for one asynchronous call. Attach the handler
        ''' before starting the call, because raising an event with no handlers does nothing and
        ''' that notice is lost.
        ''' </summary>
        Public Event getReportTextwiseCompleted As getReportTextwiseCompletedEventHandler
        
        ''' <summary>
        ''' This event is separate from getReportTextwiseCompleted, so a handler attached there
        ''' never receives this numbered variant's notices. The same holds for
        ''' getReportNameWise1Completed and getManNewCompleted.
        ''' </summary>
        Public Event getReportTextwise1Completed As getReportTextwise1CompletedEventHandler
        
        ''' <summary>
        ''' The handler's signature is fixed by getReportNameWiseCompletedEventHandler. AddHandler
        ''' with AddressOf binds only a method whose parameters fit that delegate.
        ''' </summary>
        Public Event getReportNameWiseCompleted As getReportNameWiseCompletedEventHandler
        
        Public Event getReportNameWise1Completed As getReportNameWise1CompletedEventHandler
        
        ''' <summary>
        ''' A handler on this event does not receive IsValidUserDVATCompleted or
        ''' NewIsValidUserCompleted notices, so attach to each one needed.
        ''' </summary>
        Public Event IsValidUserCompleted As IsValidUserCompletedEventHandler
        
        Public Event IsValidUserDVATCompleted As IsValidUserDVATCompletedEventHandler
        
        Public Event NewIsValidUserCompleted As NewIsValidUserCompletedEventHandler
        
        Public Event getEventCalanderCompleted As getEventCalanderCompletedEventHandler
        
        Public Event getEventMasterCompleted As getEventMasterCompletedEventHandler
        
        ''' <summary>
        ''' Handlers stay attached until RemoveHandler. Attaching the same handler again before each
        ''' call makes it run once per attachment for every later notice.
        ''' </summary>
        Public Event ActivateSMSServiceDealerCompleted As ActivateSMSServiceDealerCompletedEventHandler
        
        Public Event test11Completed As test11CompletedEventHandler
        
        ''' <summary>
        ''' Setting and removing the DND service complete on two independent events. Code that
        ''' tracks the resulting state must attach to both.
        ''' </summary>
        Public Event setDNDSMSServiceCompleted As setDNDSMSServiceCompletedEventHandler
        
        Public Event removeDNDSMSServiceCompleted As removeDNDSMSServiceCompletedEventHandler
        
        Public Event getAllDNDActivatedCompanyCompleted As getAllDNDActivatedCompanyCompletedEventHandler
        
        Public Event CheckLastRegistrationCompleted As CheckLastRegistrationCompletedEventHandler
        
        Public Event CheckCDKeyCompleted As CheckCDKeyCompletedEventHandler
        
        Public Event testSMSCompleted As testSMSCompletedEventHandler
        
        Public Event getDomainDetailCompleted As getDomainDetailCompletedEventHandler
        
        Public Event getManCompleted As getManCompletedEventHandler
        
        Public Event getManNewCompleted As getManNewCompletedEventHandler
        
        ''' <summary>
        ''' Getting, setting and deleting a sender name each report on their own event, so a handler
        ''' for one of them sees nothing from the other two.
        ''' </summary>
        Public Event getSMSSenderNameCompleted As getSMSSenderNameCompletedEventHandler
        
        Public Event setSMSSenderNameCompleted As setSMSSenderNameCompletedEventHandler
        
        Public Event DeleteSMSSenderNameCompleted As DeleteSMSSenderNameCompletedEventHandler
        
        ''' <summary>
        ''' The activation date and the active module arrive on separate events, and these
        ''' declarations imply no order between them.
        ''' </summary>
        Public Event getPayrollActivationDateCompleted As getPayrollActivationDateCompletedEventHandler
        
        Public Event getPayrollActiveModuleCompleted As getPayrollActiveModuleCompletedEventHandler
        
        Public Event getHeaderByIDCompleted As getHeaderByIDCompletedEventHandler
        
        ''' <summary>
        ''' Because these are public events of Service1, a field declared WithEvents of that type
        ''' can also bind them with Handles clauses instead of AddHandler.
        ''' </summary>
        Public Event getCustomerIDCompleted As getCustomerIDCompletedEventHandler
        
    End Class
    
End Namespace
