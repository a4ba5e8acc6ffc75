' Declares the completion events of a SOAP HTTP client proxy that follows the event-based
' asynchronous pattern. Each event is named for a remote operation plus "Completed" and is typed
' by its own matching delegate. A caller attaches a handler to an event before starting the
' matching asynchronous call, and that handler then receives the call's outcome.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.lansavia.www
    
    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Raising a VB event with no attached handlers does nothing, so a call's outcome goes
        ''' unseen if no handler is attached before the call completes.
        ''' </summary>
        Public Event VerifyADPCompleted As VerifyADPCompletedEventHandler
        
        Public Event GetGSTReturnDueDateCompleted As GetGSTReturnDueDateCompletedEventHandler
        
        Public Event GetActiveYearCompleted As GetActiveYearCompletedEventHandler
        
        Public Event ChangeCDKeyGSTCompleted As ChangeCDKeyGSTCompletedEventHandler
        
        Public Event CalculateTaxCompleted As CalculateTaxCompletedEventHandler
        
        ''' <summary>
        ''' This is a separate event from CalculateTaxCompleted, so a handler attached to one never
        ''' receives results for the other.
        ''' </summary>
        Public Event CalculateTaxoldCompleted As CalculateTaxoldCompletedEventHandler
        
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        ''' <summary>
        ''' VB treats identifiers case-insensitively, but callers in case-sensitive languages must
        ''' match this lowercase initial exactly.
        ''' </summary>
        Public Event getActivationDateCompleted As getActivationDateCompletedEventHandler
        
        Public Event UploadBannerCompleted As UploadBannerCompletedEventHandler
        
        Public Event GetBannerCompleted As GetBannerCompletedEventHandler
        
        Public Event GetPublicIPCompleted As GetPublicIPCompletedEventHandler
        
        Public Event GetMaildomaindetailCompleted As GetMaildomaindetailCompletedEventHandler
        
        Public Event SetPassKeyCompleted As SetPassKeyCompletedEventHandler
        
        Public Event GetPassKeyNewCompleted As GetPassKeyNewCompletedEventHandler
        
        Public Event GetPassKeyCompleted As GetPassKeyCompletedEventHandler
        
        Public Event CdkeyBlockCompleted As CdkeyBlockCompletedEventHandler
        
        Public Event GetPublicPortCompleted As GetPublicPortCompletedEventHandler
        
        Public Event UpdatePublicIPCompleted As UpdatePublicIPCompletedEventHandler
        
        Public Event CHKSTCompleted As CHKSTCompletedEventHandler
        
        Public Event GetOGCompleted As GetOGCompletedEventHandler
        
        Public Event CheckCDKeyGSTCompleted As CheckCDKeyGSTCompletedEventHandler
        
        Public Event SendMailwithAttachmentCompleted As SendMailwithAttachmentCompletedEventHandler
        
        Public Event BindPatchProductMasterCompleted As BindPatchProductMasterCompletedEventHandler
        
        ''' <summary>
        ''' SendMail and SendMailwithAttachment report through separate events, so each one needs
        ''' its own subscription.
        ''' </summary>
        Public Event SendMailCompleted As SendMailCompletedEventHandler
        
        Public Event UpdateSetupDownloadRequestCompleted As UpdateSetupDownloadRequestCompletedEventHandler
        
        Public Event SaveDetailExtCompleted As SaveDetailExtCompletedEventHandler
        
        Public Event SaveDetailCompleted As SaveDetailCompletedEventHandler
        
        Public Event SaveDetailTestCompleted As SaveDetailTestCompletedEventHandler
        
    End Class
    
End Namespace
