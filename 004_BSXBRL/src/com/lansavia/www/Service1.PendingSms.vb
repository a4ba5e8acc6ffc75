' Calls SOAP document-literal operations on a remote web service that send or count pending SMS
' messages for a company and add SMS credit to it. Each operation has up to three forms. The
' blocking call passes its arguments to Invoke and converts the first returned element. A short
' asynchronous overload forwards with no user state, and a full overload hands InvokeAsync a
' completion delegate. Each delegate is created on first asynchronous use and kept in its own
' numbered field, and the matching handler turns the invoke result into event arguments and raises
' that operation's Completed event only when a handler is attached.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.lansavia.www
    
    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Event ActivateSapb1LicCompleted As ActivateSapb1LicCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckSapb1LicCompleted As CheckSapb1LicCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckSapb1DSCStatusCompleted As CheckSapb1DSCStatusCompletedEventHandler
        
        '''<remarks/>
        Public Event ActivateFinSysLicCompleted As ActivateFinSysLicCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckFinSysDSCStatusCompleted As CheckFinSysDSCStatusCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckFinSysLicCompleted As CheckFinSysLicCompletedEventHandler
        
        '''<remarks/>
        Public Event GetServerCompleted As GetServerCompletedEventHandler
        
        '''<remarks/>
        Public Event SendAllMailCompleted As SendAllMailCompletedEventHandler
        
        '''<remarks/>
        Public Event SendAllMail_WithTableCompleted As SendAllMail_WithTableCompletedEventHandler
        
        '''<remarks/>
        Public Event AddAllMailsCompleted As AddAllMailsCompletedEventHandler
        
        '''<remarks/>
        Public Event getClientCompleted As getClientCompletedEventHandler
        
        '''<remarks/>
        Public Event InsertbVATFeedBackCompleted As InsertbVATFeedBackCompletedEventHandler
        
        '''<remarks/>
        Public Event InsertDemoFeedbackCompleted As InsertDemoFeedbackCompletedEventHandler
        
        '''<remarks/>
        Public Event getBalanceSMSCompleted As getBalanceSMSCompletedEventHandler
        
        '''<remarks/>
        Public Event newgetBalanceSMSCompleted As newgetBalanceSMSCompletedEventHandler
        
        '''<remarks/>
        Public Event SendBulkSMSWithoutDeleteCompleted As SendBulkSMSWithoutDeleteCompletedEventHandler
        
        '''<remarks/>
        Public Event SendBulkSMSWithoutDeletenewCompleted As SendBulkSMSWithoutDeletenewCompletedEventHandler
        
        '''<remarks/>
        Public Event ActivateSenderIDCompleted As ActivateSenderIDCompletedEventHandler
        
        '''<remarks/>
        Public Event SendBulkSMSCompleted As SendBulkSMSCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendPendingSMSNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SendPendingSMSNew(ByVal CompanyID As Short, ByVal Place As Short)
            ' Invoke maps the object array onto the wrapped request by position, so the order
            ' CompanyID then Place must match the service's message. Nothing is returned, so a
            ' failure reaches the caller only as an exception thrown by Invoke.
            Me.Invoke("SendPendingSMSNew", New Object() {CompanyID, Place})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendPendingSMSNewAsync(ByVal CompanyID As Short, ByVal Place As Short)
            ' Forwarding Nothing as user state means the completion event reports Nothing in
            ' UserState for calls made through this overload.
            Me.SendPendingSMSNewAsync(CompanyID, Place, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendPendingSMSNewAsync(ByVal CompanyID As Short, ByVal Place As Short, ByVal userState As Object)
            ' The callback delegate is built only when this field is still Nothing, so later
            ' asynchronous calls of this operation reuse the same delegate.
            If (Me._completedCallback001 Is Nothing) Then
                Me._completedCallback001 = AddressOf Me.OnSendPendingSmsNewOperationCompleted
            End If
            ' InvokeAsync returns at once; the outcome arrives later through the cached callback,
            ' and userState is carried through to the event arguments.
            Me.InvokeAsync("SendPendingSMSNew", New Object() {CompanyID, Place}, Me._completedCallback001, userState)
        End Sub
        
        Private Sub OnSendPendingSmsNewOperationCompleted(ByVal arg As Object)
            ' Tests the hidden backing field Visual Basic creates for the
            ' SendPendingSMSNewCompleted event; when no handler is attached it is Nothing and the
            ' outcome is dropped without building event arguments.
            If (Not (Me.SendPendingSMSNewCompletedEvent) Is Nothing) Then
                ' The callback argument is the InvokeCompletedEventArgs produced by InvokeAsync,
                ' so this cast holds for completions routed here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The operation has no return value, so plain AsyncCompletedEventArgs carry only
                ' the error, the cancel flag and the user state.
                RaiseEvent SendPendingSMSNewCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendPendingSMS", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SendPendingSMS(ByVal CompanyID As Short)
            ' Same pattern as SendPendingSMSNew, with CompanyID as the only argument and its own
            ' SOAP action.
            Me.Invoke("SendPendingSMS", New Object() {CompanyID})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendPendingSMSAsync(ByVal CompanyID As Short)
            Me.SendPendingSMSAsync(CompanyID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendPendingSMSAsync(ByVal CompanyID As Short, ByVal userState As Object)
            ' Each operation keeps its own callback field, so this completion is routed to the
            ' SendPendingSMS handler and not to another operation's.
            If (Me._completedCallback002 Is Nothing) Then
                Me._completedCallback002 = AddressOf Me.OnSendPendingSmsOperationCompleted
            End If
            Me.InvokeAsync("SendPendingSMS", New Object() {CompanyID}, Me._completedCallback002, userState)
        End Sub
        
        Private Sub OnSendPendingSmsOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendPendingSMSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendPendingSMSCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPendingSMS", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPendingSMS(ByVal CompanyID As Decimal) As Short
            ' CompanyID is Decimal here while the send operations take Short; it is serialized as
            ' the type given. Invoke returns the response's output elements as an object array.
            Dim results() As Object = Me.Invoke("GetPendingSMS", New Object() {CompanyID})
            ' The first element is the operation's return value, converted to Short before being
            ' handed back.
            Return CType(results(0),Short)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPendingSMSAsync(ByVal CompanyID As Decimal)
            ' Forwards with Nothing as user state, like the other short asynchronous overloads.
            Me.GetPendingSMSAsync(CompanyID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPendingSMSAsync(ByVal CompanyID As Decimal, ByVal userState As Object)
            If (Me._completedCallback003 Is Nothing) Then
                Me._completedCallback003 = AddressOf Me.OnGetPendingSmsOperationCompleted
            End If
            ' The returned value is not handed back here; it reaches subscribers through
            ' invokeArgs.Results in the completion handler.
            Me.InvokeAsync("GetPendingSMS", New Object() {CompanyID}, Me._completedCallback003, userState)
        End Sub
        
        Private Sub OnGetPendingSmsOperationCompleted(ByVal arg As Object)
            ' No event arguments are built unless something has subscribed to
            ' GetPendingSMSCompleted.
            If (Not (Me.GetPendingSMSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Unlike the send operations, the Results array is passed into
                ' GetPendingSMSCompletedEventArgs so handlers can read the returned value.
                RaiseEvent GetPendingSMSCompleted(Me, New GetPendingSMSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/newGetPendingSMS", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function newGetPendingSMS(ByVal CompanyID As Decimal, ByVal place As Short) As Short
            ' place follows CompanyID in the array, matching the order of the wrapped request for
            ' newGetPendingSMS.
            Dim results() As Object = Me.Invoke("newGetPendingSMS", New Object() {CompanyID, place})
            Return CType(results(0),Short)
        End Function
        
        '''<remarks/>
        Public Overloads Sub newGetPendingSMSAsync(ByVal CompanyID As Decimal, ByVal place As Short)
            Me.newGetPendingSMSAsync(CompanyID, place, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub newGetPendingSMSAsync(ByVal CompanyID As Decimal, ByVal place As Short, ByVal userState As Object)
            ' Uses the fourth callback field, bound once to OnNewGetPendingSmsOperationCompleted.
            If (Me._completedCallback004 Is Nothing) Then
                Me._completedCallback004 = AddressOf Me.OnNewGetPendingSmsOperationCompleted
            End If
            Me.InvokeAsync("newGetPendingSMS", New Object() {CompanyID, place}, Me._completedCallback004, userState)
        End Sub
        
        Private Sub OnNewGetPendingSmsOperationCompleted(ByVal arg As Object)
            ' Skips raising the event when no handler is subscribed to newGetPendingSMSCompleted.
            If (Not (Me.newGetPendingSMSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes Results along so newGetPendingSMSCompletedEventArgs can expose the
                ' returned value to handlers.
                RaiseEvent newGetPendingSMSCompleted(Me, New newGetPendingSMSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateSMSCredit", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSMSCredit(ByVal CompanyID As Short, ByVal CreditedValue As Double, ByVal CreditedBy As String) As Boolean
            ' Sends the company, the amount credited as a Double and who credited it, in that
            ' order; the reply is the service's Boolean result.
            Dim results() As Object = Me.Invoke("UpdateSMSCredit", New Object() {CompanyID, CreditedValue, CreditedBy})
            ' A False here is the service's own answer; a transport or SOAP fault is raised as an
            ' exception by Invoke instead of reaching this line.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateSMSCreditAsync(ByVal CompanyID As Short, ByVal CreditedValue As Double, ByVal CreditedBy As String)
            ' Forwards Nothing as user state to the full overload.
            Me.UpdateSMSCreditAsync(CompanyID, CreditedValue, CreditedBy, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateSMSCreditAsync(ByVal CompanyID As Short, ByVal CreditedValue As Double, ByVal CreditedBy As String, ByVal userState As Object)
            ' Unlike the other callback fields in this file, this one is bound to
            ' RaiseUpdateSMSCreditCompleted, which receives the InvokeCompletedEventArgs when the
            ' call ends.
            If (Me._completedCallback005 Is Nothing) Then
                Me._completedCallback005 = AddressOf Me.RaiseUpdateSMSCreditCompleted
            End If
            ' The argument order CompanyID, CreditedValue, CreditedBy must match the blocking
            ' UpdateSMSCredit call, since both describe the same wrapped request.
            Me.InvokeAsync("UpdateSMSCredit", New Object() {CompanyID, CreditedValue, CreditedBy}, Me._completedCallback005, userState)
        End Sub
        
    End Class
    
End Namespace
