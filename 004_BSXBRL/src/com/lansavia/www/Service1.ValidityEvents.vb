' Declares completion events on a SOAP HTTP client proxy so that callers can receive results
' through handlers instead of blocking. Each event is typed by its own handler delegate, which
' fixes the signature a subscriber must match. Attaching a handler starts no call. The events are
' instance state, so a handler stays attached across calls until it is removed.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.lansavia.www
    
    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' In Visual Basic, RaiseEvent on an event with no attached handlers does nothing, so a
        ''' completion raised before a handler is added is lost.
        ''' </summary>
        Public Event LogTdsDetailCompleted As LogTdsDetailCompletedEventHandler
        
        Public Event CheckDCompleted As CheckDCompletedEventHandler
        
        Public Event CreateSetupDownloadRequestCompleted As CreateSetupDownloadRequestCompletedEventHandler
        
        ''' <summary>
        ''' Handlers are added with AddHandler, or with a WithEvents field and Handles. Calling
        ''' AddHandler twice with the same handler makes it run twice per raise.
        ''' </summary>
        Public Event CheckRequestCompleted As CheckRequestCompletedEventHandler
        
        Public Event GetSrvDateCompleted As GetSrvDateCompletedEventHandler
        
        Public Event GetnewsCompleted As GetnewsCompletedEventHandler
        
        Public Event GetHashCompleted As GetHashCompletedEventHandler
        
        Public Event CheckLicPeriodCompleted As CheckLicPeriodCompletedEventHandler
        
        Public Event AllowedAppCoreCompleted As AllowedAppCoreCompletedEventHandler
        
        Public Event CheckModuleCompleted As CheckModuleCompletedEventHandler
        
        Public Event CheckSrvNewCompleted As CheckSrvNewCompletedEventHandler
        
        Public Event CheckvalidityForTDNew1Completed As CheckvalidityForTDNew1CompletedEventHandler
        
        Public Event CheckvalidityForTDNewCompleted As CheckvalidityForTDNewCompletedEventHandler
        
        Public Event CheckvalidityForTDCompleted As CheckvalidityForTDCompletedEventHandler
        
        Public Event updatevalidityForTDCompleted As updatevalidityForTDCompletedEventHandler
        
        ''' <summary>
        ''' Visual Basic names are case-insensitive, so this event cannot coexist with a differently
        ''' cased twin in this class.
        ''' </summary>
        Public Event updatevalidityForTDStatusCompleted As updatevalidityForTDStatusCompletedEventHandler
        
        Public Event CheckvalidityCompleted As CheckvalidityCompletedEventHandler
        
        Public Event CheckSrvCompleted As CheckSrvCompletedEventHandler
        
        Public Event CheckSrvGenCompleted As CheckSrvGenCompletedEventHandler
        
        Public Event GetMsgDetailNewCompleted As GetMsgDetailNewCompletedEventHandler
        
        Public Event GetMsgDetailCompleted As GetMsgDetailCompletedEventHandler
        
        Public Event GetVerDetailCompleted As GetVerDetailCompletedEventHandler
        
        Public Event GetPayDetailCompleted As GetPayDetailCompletedEventHandler
        
        Public Event GetPayDetailWebCompleted As GetPayDetailWebCompletedEventHandler
        
        Public Event GetSig_ByteCompleted As GetSig_ByteCompletedEventHandler
        
        Public Event GetSigCompleted As GetSigCompletedEventHandler
        
        Public Event GetSigFromByteCompleted As GetSigFromByteCompletedEventHandler
        
        ''' <summary>
        ''' Events belong to the proxy instance, not to one call, so every handler attached on this
        ''' instance runs whenever the event is raised.
        ''' </summary>
        Public Event GetCusIDCompleted As GetCusIDCompletedEventHandler
        
    End Class
    
End Namespace
