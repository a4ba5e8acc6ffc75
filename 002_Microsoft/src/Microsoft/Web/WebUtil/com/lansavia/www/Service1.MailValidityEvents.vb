' Declares the completion events of the SOAP client class Service1, one per service operation.
' Each event is typed by its own handler delegate, so a subscriber receives that operation's
' result arguments. As part of a partial class, these events can be raised by code in any part of
' Service1, but outside code can only subscribe to them. Raising an event that has no handlers
' attached does nothing.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Microsoft.Web.WebUtil.com.lansavia.www
    
    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' A handler attached after an event has been raised misses that raising, because VB events
        ''' do not replay earlier notifications.
        ''' </summary>
        Public Event UpdatePublicIPCompleted As UpdatePublicIPCompletedEventHandler
        
        Public Event CHKSTCompleted As CHKSTCompletedEventHandler
        
        Public Event GetOGCompleted As GetOGCompletedEventHandler
        
        ''' <summary>
        ''' Subscribers name an event in AddHandler or Handles clauses, so renaming an event breaks
        ''' every subscriber that uses it.
        ''' </summary>
        Public Event CheckCDKeyGSTCompleted As CheckCDKeyGSTCompletedEventHandler
        
        Public Event SendMailwithAttachmentCompleted As SendMailwithAttachmentCompletedEventHandler
        
        Public Event BindPatchProductMasterCompleted As BindPatchProductMasterCompletedEventHandler
        
        Public Event SendMailCompleted As SendMailCompletedEventHandler
        
        Public Event UpdateSetupDownloadRequestCompleted As UpdateSetupDownloadRequestCompletedEventHandler
        
        Public Event SaveDetailExtCompleted As SaveDetailExtCompletedEventHandler
        
        Public Event SaveDetailCompleted As SaveDetailCompletedEventHandler
        
        Public Event CheckDCompleted As CheckDCompletedEventHandler
        
        Public Event CreateSetupDownloadRequestCompleted As CreateSetupDownloadRequestCompletedEventHandler
        
        Public Event CheckRequestCompleted As CheckRequestCompletedEventHandler
        
        Public Event GetSrvDateCompleted As GetSrvDateCompletedEventHandler
        
        Public Event GetnewsCompleted As GetnewsCompletedEventHandler
        
        Public Event GetHashCompleted As GetHashCompletedEventHandler
        
        Public Event CheckLicPeriodCompleted As CheckLicPeriodCompletedEventHandler
        
        Public Event CheckModuleCompleted As CheckModuleCompletedEventHandler
        
        Public Event CheckSrvNewCompleted As CheckSrvNewCompletedEventHandler
        
        Public Event CheckvalidityForTDCompleted As CheckvalidityForTDCompletedEventHandler
        
        ''' <summary>
        ''' The lower-case spelling stands as written; because VB is case-insensitive, a second
        ''' event spelled UpdatevalidityForTDCompleted would clash with this one.
        ''' </summary>
        Public Event updatevalidityForTDCompleted As updatevalidityForTDCompletedEventHandler
        
        Public Event CheckvalidityCompleted As CheckvalidityCompletedEventHandler
        
        Public Event CheckSrvCompleted As CheckSrvCompletedEventHandler
        
        Public Event CheckSrvGenCompleted As CheckSrvGenCompletedEventHandler
        
        Public Event GetMsgDetailNewCompleted As GetMsgDetailNewCompletedEventHandler
        
        Public Event GetMsgDetailCompleted As GetMsgDetailCompletedEventHandler
        
        Public Event GetVerDetailCompleted As GetVerDetailCompletedEventHandler
        
        ''' <summary>
        ''' Every event here is an instance member, so each Service1 object keeps its own subscriber
        ''' list.
        ''' </summary>
        Public Event GetPayDetailCompleted As GetPayDetailCompletedEventHandler
        
    End Class
    
End Namespace
