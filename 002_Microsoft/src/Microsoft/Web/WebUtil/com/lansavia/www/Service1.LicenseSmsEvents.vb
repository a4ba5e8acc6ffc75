' Declares public events on a SOAP HTTP client proxy class, one per web operation name, each typed
' by its own delegate, so callers can attach handlers with AddHandler or through a WithEvents
' variable. The base class SoapHttpClientProtocol supplies the URL, timeout and invocation
' machinery. None of these events holds logic, and in Visual Basic raising one with no subscribers
' does nothing.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Microsoft.Web.WebUtil.com.lansavia.www
    
    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each event takes a named delegate type rather than an inline signature, so that delegate
        ''' fixes the handler's parameters and a handler must match it to be attached.
        ''' </summary>
        Public Event GetPayDetailWebCompleted As GetPayDetailWebCompletedEventHandler
        
        Public Event GetSigCompleted As GetSigCompletedEventHandler
        
        Public Event GetSigFromByteCompleted As GetSigFromByteCompletedEventHandler
        
        Public Event GetCusIDCompleted As GetCusIDCompletedEventHandler
        
        Public Event ActivateSapb1LicCompleted As ActivateSapb1LicCompletedEventHandler
        
        Public Event CheckSapb1LicCompleted As CheckSapb1LicCompletedEventHandler
        
        Public Event CheckSapb1DSCStatusCompleted As CheckSapb1DSCStatusCompletedEventHandler
        
        Public Event ActivateFinSysLicCompleted As ActivateFinSysLicCompletedEventHandler
        
        Public Event CheckFinSysDSCStatusCompleted As CheckFinSysDSCStatusCompletedEventHandler
        
        Public Event CheckFinSysLicCompleted As CheckFinSysLicCompletedEventHandler
        
        Public Event GetServerCompleted As GetServerCompletedEventHandler
        
        Public Event SendAllMailCompleted As SendAllMailCompletedEventHandler
        
        Public Event SendAllMail_WithTableCompleted As SendAllMail_WithTableCompletedEventHandler
        
        Public Event AddAllMailsCompleted As AddAllMailsCompletedEventHandler
        
        ''' <summary>
        ''' Visual Basic names ignore case, so this lowercase name would clash with a
        ''' GetClientCompleted member in this class, and subscribers may spell it in any casing.
        ''' </summary>
        Public Event getClientCompleted As getClientCompletedEventHandler
        
        Public Event InsertbVATFeedBackCompleted As InsertbVATFeedBackCompletedEventHandler
        
        Public Event InsertDemoFeedbackCompleted As InsertDemoFeedbackCompletedEventHandler
        
        Public Event getBalanceSMSCompleted As getBalanceSMSCompletedEventHandler
        
        ''' <summary>
        ''' This is a separate event from getBalanceSMSCompleted, with its own delegate, so a
        ''' handler attached to one is never called for the other.
        ''' </summary>
        Public Event newgetBalanceSMSCompleted As newgetBalanceSMSCompletedEventHandler
        
        Public Event SendBulkSMSWithoutDeleteCompleted As SendBulkSMSWithoutDeleteCompletedEventHandler
        
        Public Event SendBulkSMSWithoutDeletenewCompleted As SendBulkSMSWithoutDeletenewCompletedEventHandler
        
        Public Event ActivateSenderIDCompleted As ActivateSenderIDCompletedEventHandler
        
        Public Event SendBulkSMSCompleted As SendBulkSMSCompletedEventHandler
        
        Public Event SendPendingSMSNewCompleted As SendPendingSMSNewCompletedEventHandler
        
        Public Event SendPendingSMSCompleted As SendPendingSMSCompletedEventHandler
        
        Public Event GetPendingSMSCompleted As GetPendingSMSCompletedEventHandler
        
        ''' <summary>
        ''' This is distinct from GetPendingSMSCompleted, so subscribers must pick the event that
        ''' matches the operation they call.
        ''' </summary>
        Public Event newGetPendingSMSCompleted As newGetPendingSMSCompletedEventHandler
        
    End Class
    
End Namespace
