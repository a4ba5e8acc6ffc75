' Client-side SOAP proxy operations: each remote operation is exposed as a blocking function, two
' Async overloads and a private completion handler, all built on the Invoke and InvokeAsync
' methods of SoapHttpClientProtocol. A synchronous call sends the arguments as a positional object
' array under the operation name and casts the first element of the returned array to the declared
' result type. An asynchronous call creates and caches one callback delegate per operation on
' first use, then hands it to InvokeAsync, which later calls the matching On...Completed handler.
' That handler wraps the base completion data in a typed event-args object and raises the
' operation's Completed event only when a subscriber exists. Every operation except testSMS also
' sends the AuthHeaderValue SOAP header, so that member must be set before those calls.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Microsoft.Web.WebUtil.com.lansavia.www
    
    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for the test11 operation: it receives the base class's completion
        ''' data boxed as Object and turns it into a test11CompletedEventArgs for subscribers.
        ''' </summary>
        Private Sub OnTest11Completed(ByVal e As Object)
            ' VB stores an event's delegate list in a hidden field named after the event plus
            ' "Event". Testing it for Nothing skips the cast and the allocation when no handler is
            ' attached, so the completed call then has no visible effect.
            If (Not (Me.test11CompletedEvent) Is Nothing) Then
                ' InvokeAsync always passes an InvokeCompletedEventArgs here, so this cast holds
                ' for any callback that it drives.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on unchanged, so a subscriber
                ' must check Error and Cancelled before it reads the result.
                RaiseEvent test11Completed(Me, New test11CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Literal use with the Wrapped style makes the request body one element named after the
        ''' operation, with one child per parameter in declared order. The SoapHeader attribute
        ''' makes Invoke serialize whatever object is held in the AuthHeaderValue member into the
        ''' request header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/setDNDSMSService", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function setDNDSMSService(ByVal CompanyID As Double, ByVal UserName As String) As Boolean
            ' Invoke finds this method's metadata by the name given, so the string must equal the
            ' method's own name and the array must list the arguments in parameter order. A SOAP
            ' fault from the server surfaces as an exception from this call rather than as a False
            ' result.
            Dim results() As Object = Me.Invoke("setDNDSMSService", New Object() {CompanyID, UserName})
            ' The response holds only the return value, so it is at index 0. With Option Strict
            ' Off the CType runs a late-bound conversion to Boolean.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Convenience overload: it passes Nothing as the user state, so the caller cannot tell
        ''' several pending calls to this operation apart in the completed event.
        ''' </summary>
        Public Overloads Sub setDNDSMSServiceAsync(ByVal CompanyID As Double, ByVal UserName As String)
            Me.setDNDSMSServiceAsync(CompanyID, UserName, Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState comes back unchanged in the completed event args and identifies this call.
        ''' InvokeAsync rejects a state object that is already in use by an outstanding call.
        ''' </summary>
        Public Overloads Sub setDNDSMSServiceAsync(ByVal CompanyID As Double, ByVal UserName As String, ByVal userState As Object)
            ' The delegate is created on first use only and then reused, so repeated async calls
            ' do not allocate a new callback each time.
            If (Me._setDndSmsServiceCallback Is Nothing) Then
                Me._setDndSmsServiceCallback = AddressOf Me.OnSetDndSmsServiceCompleted
            End If
            ' InvokeAsync returns at once, and the callback later runs through the synchronization
            ' context captured when the call started, which on a UI thread means the UI thread.
            Me.InvokeAsync("setDNDSMSService", New Object() {CompanyID, UserName}, Me._setDndSmsServiceCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for setDNDSMSService: it repeats the pattern of the test11 handler
        ''' but raises setDNDSMSServiceCompleted.
        ''' </summary>
        Private Sub OnSetDndSmsServiceCompleted(ByVal e As Object)
            ' No subscriber means the outcome, including any Error, is dropped without notice.
            If (Not (Me.setDNDSMSServiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent setDNDSMSServiceCompleted(Me, New setDNDSMSServiceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same binding and header setup as setDNDSMSService, under its own SOAP action name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/removeDNDSMSService", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function removeDNDSMSService(ByVal CompanyID As Double, ByVal UserName As String) As Boolean
            ' The argument order CompanyID, UserName must match the parameter list, because Invoke
            ' maps the array to parameters by position.
            Dim results() As Object = Me.Invoke("removeDNDSMSService", New Object() {CompanyID, UserName})
            ' The server's Boolean reply is read from the single result slot.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as user state to the full overload below.
        ''' </summary>
        Public Overloads Sub removeDNDSMSServiceAsync(ByVal CompanyID As Double, ByVal UserName As String)
            Me.removeDNDSMSServiceAsync(CompanyID, UserName, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy delegate caching as the other Async methods, but with its own field, so each
        ''' operation keeps a separate callback.
        ''' </summary>
        Public Overloads Sub removeDNDSMSServiceAsync(ByVal CompanyID As Double, ByVal UserName As String, ByVal userState As Object)
            If (Me._removeDndSmsServiceCallback Is Nothing) Then
                Me._removeDndSmsServiceCallback = AddressOf Me.OnRemoveDndSmsServiceCompleted
            End If
            ' The string given must name this proxy method, because the base class uses it to find
            ' the SOAP metadata for the call.
            Me.InvokeAsync("removeDNDSMSService", New Object() {CompanyID, UserName}, Me._removeDndSmsServiceCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for removeDNDSMSService: it wraps the base completion data in
        ''' removeDNDSMSServiceCompletedEventArgs.
        ''' </summary>
        Private Sub OnRemoveDndSmsServiceCompleted(ByVal e As Object)
            ' The handler does nothing when no one has subscribed to removeDNDSMSServiceCompleted.
            If (Not (Me.removeDNDSMSServiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent removeDNDSMSServiceCompleted(Me, New removeDNDSMSServiceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation takes no parameters but still sends the AuthHeaderValue header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getAllDNDActivatedCompany", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function getAllDNDActivatedCompany() As System.Data.DataSet
            ' New Object(-1) {} is an empty array, since an upper bound of -1 gives zero elements,
            ' which matches the empty parameter list.
            Dim results() As Object = Me.Invoke("getAllDNDActivatedCompany", New Object(-1) {})
            ' The DataSet is deserialized from the response body, so its tables and columns are
            ' whatever the server sent.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as user state.
        ''' </summary>
        Public Overloads Sub getAllDNDActivatedCompanyAsync()
            Me.getAllDNDActivatedCompanyAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' The only parameter is the user state, because the operation itself sends no arguments.
        ''' </summary>
        Public Overloads Sub getAllDNDActivatedCompanyAsync(ByVal userState As Object)
            If (Me._getAllDndActivatedCompanyCallback Is Nothing) Then
                Me._getAllDndActivatedCompanyCallback = AddressOf Me.OnGetAllDndActivatedCompanyCompleted
            End If
            ' Passes the same empty argument array as the synchronous call.
            Me.InvokeAsync("getAllDNDActivatedCompany", New Object(-1) {}, Me._getAllDndActivatedCompanyCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for getAllDNDActivatedCompany.
        ''' </summary>
        Private Sub OnGetAllDndActivatedCompanyCompleted(ByVal e As Object)
            ' The DataSet result is reachable only through the event args, so without a subscriber
            ' it is discarded.
            If (Not (Me.getAllDNDActivatedCompanyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getAllDNDActivatedCompanyCompleted(Me, New getAllDNDActivatedCompanyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Both key strings go as child elements of the wrapped CheckLastRegistration request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckLastRegistration", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function CheckLastRegistration(ByVal CdKey As String, ByVal RegKey As String) As Boolean
            ' CdKey must come before RegKey in the array, matching the parameter order.
            Dim results() As Object = Me.Invoke("CheckLastRegistration", New Object() {CdKey, RegKey})
            ' Returns the server's Boolean. A fault raises an exception instead of returning
            ' False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as user state.
        ''' </summary>
        Public Overloads Sub CheckLastRegistrationAsync(ByVal CdKey As String, ByVal RegKey As String)
            Me.CheckLastRegistrationAsync(CdKey, RegKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' The async form takes the same two keys plus an optional state object.
        ''' </summary>
        Public Overloads Sub CheckLastRegistrationAsync(ByVal CdKey As String, ByVal RegKey As String, ByVal userState As Object)
            If (Me._checkLastRegistrationCallback Is Nothing) Then
                Me._checkLastRegistrationCallback = AddressOf Me.OnCheckLastRegistrationCompleted
            End If
            ' The arguments are given in the same order as the synchronous call.
            Me.InvokeAsync("CheckLastRegistration", New Object() {CdKey, RegKey}, Me._checkLastRegistrationCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for CheckLastRegistration.
        ''' </summary>
        Private Sub OnCheckLastRegistrationCompleted(ByVal e As Object)
            If (Not (Me.CheckLastRegistrationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled is copied from the base class's data, so a call stopped through the
                ' base class's cancel support reaches subscribers with Cancelled set.
                RaiseEvent CheckLastRegistrationCompleted(Me, New CheckLastRegistrationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Single-parameter operation that sends the CdKey string and the AuthHeaderValue header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckCDKey", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function CheckCDKey(ByVal CdKey As String) As Boolean
            ' A one-element array holds CdKey.
            Dim results() As Object = Me.Invoke("CheckCDKey", New Object() {CdKey})
            ' The Boolean reply is read from slot 0.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as user state.
        ''' </summary>
        Public Overloads Sub CheckCDKeyAsync(ByVal CdKey As String)
            Me.CheckCDKeyAsync(CdKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches OnCheckCdKeyCompleted as its callback on first use.
        ''' </summary>
        Public Overloads Sub CheckCDKeyAsync(ByVal CdKey As String, ByVal userState As Object)
            If (Me._checkCdKeyCallback Is Nothing) Then
                Me._checkCdKeyCallback = AddressOf Me.OnCheckCdKeyCompleted
            End If
            ' The request uses the operation name CheckCDKey with its one argument.
            Me.InvokeAsync("CheckCDKey", New Object() {CdKey}, Me._checkCdKeyCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for CheckCDKey.
        ''' </summary>
        Private Sub OnCheckCdKeyCompleted(ByVal e As Object)
            If (Not (Me.CheckCDKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the base data in CheckCDKeyCompletedEventArgs for subscribers.
                RaiseEvent CheckCDKeyCompleted(Me, New CheckCDKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the other operations here, this one has no SoapHeader attribute, so the
        ''' AuthHeaderValue header is not sent even when it is set.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/testSMS", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function testSMS(ByVal CompanyID As Short, ByVal MobileDetail As String, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String) As String
            ' Seven arguments in declared order. CompanyID is a Short and AdminId a Double, so
            ' they are serialized as those XML schema types. Reordering the array would mismatch
            ' the parameters.
            Dim results() As Object = Me.Invoke("testSMS", New Object() {CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation})
            ' The result is a String, and any meaning inside it is decided by the server.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as user state after the seven message arguments.
        ''' </summary>
        Public Overloads Sub testSMSAsync(ByVal CompanyID As Short, ByVal MobileDetail As String, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String)
            Me.testSMSAsync(CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation, Nothing)
        End Sub
        
        ''' <summary>
        ''' The full async overload adds the user state as an eighth parameter.
        ''' </summary>
        Public Overloads Sub testSMSAsync(ByVal CompanyID As Short, ByVal MobileDetail As String, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String, ByVal userState As Object)
            ' The callback field is created once and then reused on every later call.
            If (Me._testSmsCallback Is Nothing) Then
                Me._testSmsCallback = AddressOf Me.OnTestSmsCompleted
            End If
            ' The argument array must mirror the synchronous call exactly, because both are mapped
            ' to the testSMS method's parameters by position.
            Me.InvokeAsync("testSMS", New Object() {CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation}, Me._testSmsCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for testSMS.
        ''' </summary>
        Private Sub OnTestSmsCompleted(ByVal e As Object)
            If (Not (Me.testSMSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The string result travels inside testSMSCompletedEventArgs together with any
                ' Error.
                RaiseEvent testSMSCompleted(Me, New testSMSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a DomainName string with the AuthHeaderValue header and expects a DomainDetails
        ''' object back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getDomainDetail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function getDomainDetail(ByVal DomainName As String) As DomainDetails
            ' The one-element array holds DomainName.
            Dim results() As Object = Me.Invoke("getDomainDetail", New Object() {DomainName})
            ' The response element is deserialized into DomainDetails before the cast. A reply of
            ' another type would make CType throw.
            Return CType(results(0),DomainDetails)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as user state.
        ''' </summary>
        Public Overloads Sub getDomainDetailAsync(ByVal DomainName As String)
            Me.getDomainDetailAsync(DomainName, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy callback setup as the other Async methods.
        ''' </summary>
        Public Overloads Sub getDomainDetailAsync(ByVal DomainName As String, ByVal userState As Object)
            If (Me._getDomainDetailCallback Is Nothing) Then
                Me._getDomainDetailCallback = AddressOf Me.OnGetDomainDetailCompleted
            End If
            Me.InvokeAsync("getDomainDetail", New Object() {DomainName}, Me._getDomainDetailCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for getDomainDetail.
        ''' </summary>
        Private Sub OnGetDomainDetailCompleted(ByVal e As Object)
            If (Not (Me.getDomainDetailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers receive the DomainDetails result through
                ' getDomainDetailCompletedEventArgs.
                RaiseEvent getDomainDetailCompleted(Me, New getDomainDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getMan", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function getMan(ByVal txt As String) As todo
            ' txt is the only element of the argument array.
            Dim results() As Object = Me.Invoke("getMan", New Object() {txt})
            Return CType(results(0),todo)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as user state.
        ''' </summary>
        Public Overloads Sub getManAsync(ByVal txt As String)
            Me.getManAsync(txt, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches OnGetManCompleted on first use.
        ''' </summary>
        Public Overloads Sub getManAsync(ByVal txt As String, ByVal userState As Object)
            If (Me._getManCallback Is Nothing) Then
                Me._getManCallback = AddressOf Me.OnGetManCompleted
            End If
            Me.InvokeAsync("getMan", New Object() {txt}, Me._getManCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for getMan.
        ''' </summary>
        Private Sub OnGetManCompleted(ByVal e As Object)
            If (Not (Me.getManCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getManCompleted(Me, New getManCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same parameter and return types as getMan but a separate SOAP action, so the server may
        ''' answer it differently.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getManNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function getManNew(ByVal txt As String) As todo
            ' Uses the name getManNew, which is what sends it to the other operation.
            Dim results() As Object = Me.Invoke("getManNew", New Object() {txt})
            Return CType(results(0),todo)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as user state.
        ''' </summary>
        Public Overloads Sub getManNewAsync(ByVal txt As String)
            Me.getManNewAsync(txt, Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own callback field, separate from getMan's, so completions of the two
        ''' operations go to different handlers.
        ''' </summary>
        Public Overloads Sub getManNewAsync(ByVal txt As String, ByVal userState As Object)
            If (Me._getManNewCallback Is Nothing) Then
                Me._getManNewCallback = AddressOf Me.OnGetManNewCompleted
            End If
            Me.InvokeAsync("getManNew", New Object() {txt}, Me._getManNewCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for getManNew.
        ''' </summary>
        Private Sub OnGetManNewCompleted(ByVal e As Object)
            If (Not (Me.getManNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getManNewCompleted(Me, New getManNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes CompanyID and Place, both Short, and returns a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getSMSSenderName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function getSMSSenderName(ByVal CompanyID As Short, ByVal Place As Short) As System.Data.DataSet
            ' The order CompanyID, Place matches the parameter list.
            Dim results() As Object = Me.Invoke("getSMSSenderName", New Object() {CompanyID, Place})
            ' Returns the deserialized DataSet from slot 0.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as user state.
        ''' </summary>
        Public Overloads Sub getSMSSenderNameAsync(ByVal CompanyID As Short, ByVal Place As Short)
            Me.getSMSSenderNameAsync(CompanyID, Place, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches OnGetSmsSenderNameCompleted on first use.
        ''' </summary>
        Public Overloads Sub getSMSSenderNameAsync(ByVal CompanyID As Short, ByVal Place As Short, ByVal userState As Object)
            If (Me._getSmsSenderNameCallback Is Nothing) Then
                Me._getSmsSenderNameCallback = AddressOf Me.OnGetSmsSenderNameCompleted
            End If
            Me.InvokeAsync("getSMSSenderName", New Object() {CompanyID, Place}, Me._getSmsSenderNameCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for getSMSSenderName.
        ''' </summary>
        Private Sub OnGetSmsSenderNameCompleted(ByVal e As Object)
            If (Not (Me.getSMSSenderNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getSMSSenderNameCompleted(Me, New getSMSSenderNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Four-argument write operation that returns a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/setSMSSenderName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function setSMSSenderName(ByVal SenderName As String, ByVal MobileNumber As String, ByVal CompanyID As Short, ByVal Place As Short) As Boolean
            ' The order is SenderName, MobileNumber, CompanyID, Place. Swapping the two Short
            ' values would not fail at compile time but would send the wrong values.
            Dim results() As Object = Me.Invoke("setSMSSenderName", New Object() {SenderName, MobileNumber, CompanyID, Place})
            ' The Boolean reply is read from slot 0.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as user state.
        ''' </summary>
        Public Overloads Sub setSMSSenderNameAsync(ByVal SenderName As String, ByVal MobileNumber As String, ByVal CompanyID As Short, ByVal Place As Short)
            Me.setSMSSenderNameAsync(SenderName, MobileNumber, CompanyID, Place, Nothing)
        End Sub
        
        ''' <summary>
        ''' The full overload keeps the same four-argument order, followed by userState.
        ''' </summary>
        Public Overloads Sub setSMSSenderNameAsync(ByVal SenderName As String, ByVal MobileNumber As String, ByVal CompanyID As Short, ByVal Place As Short, ByVal userState As Object)
            If (Me._setSmsSenderNameCallback Is Nothing) Then
                Me._setSmsSenderNameCallback = AddressOf Me.OnSetSmsSenderNameCompleted
            End If
            ' Must list the arguments in the same order as the synchronous call.
            Me.InvokeAsync("setSMSSenderName", New Object() {SenderName, MobileNumber, CompanyID, Place}, Me._setSmsSenderNameCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for setSMSSenderName.
        ''' </summary>
        Private Sub OnSetSmsSenderNameCompleted(ByVal e As Object)
            If (Not (Me.setSMSSenderNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent setSMSSenderNameCompleted(Me, New setSMSSenderNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SenderID is a Double, while CompanyID and Place are Short, as in the other SMS
        ''' sender-name operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteSMSSenderName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function DeleteSMSSenderName(ByVal SenderID As Double, ByVal CompanyID As Short, ByVal Place As Short) As Boolean
            ' The order is SenderID, CompanyID, Place.
            Dim results() As Object = Me.Invoke("DeleteSMSSenderName", New Object() {SenderID, CompanyID, Place})
            ' The Boolean reply is read from slot 0.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as user state.
        ''' </summary>
        Public Overloads Sub DeleteSMSSenderNameAsync(ByVal SenderID As Double, ByVal CompanyID As Short, ByVal Place As Short)
            Me.DeleteSMSSenderNameAsync(SenderID, CompanyID, Place, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches OnDeleteSmsSenderNameCompleted on first use.
        ''' </summary>
        Public Overloads Sub DeleteSMSSenderNameAsync(ByVal SenderID As Double, ByVal CompanyID As Short, ByVal Place As Short, ByVal userState As Object)
            If (Me._deleteSmsSenderNameCallback Is Nothing) Then
                Me._deleteSmsSenderNameCallback = AddressOf Me.OnDeleteSmsSenderNameCompleted
            End If
            Me.InvokeAsync("DeleteSMSSenderName", New Object() {SenderID, CompanyID, Place}, Me._deleteSmsSenderNameCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for DeleteSMSSenderName.
        ''' </summary>
        Private Sub OnDeleteSmsSenderNameCompleted(ByVal e As Object)
            If (Not (Me.DeleteSMSSenderNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteSMSSenderNameCompleted(Me, New DeleteSMSSenderNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a CDKey string and returns an Integer rather than a date type, so callers must
        ''' interpret the number themselves.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getPayrollActivationDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function getPayrollActivationDate(ByVal CDKey As String) As Integer
            ' The one-element array holds CDKey.
            Dim results() As Object = Me.Invoke("getPayrollActivationDate", New Object() {CDKey})
            ' The response value is converted to Integer. A non-numeric reply would fail at this
            ' cast.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as user state.
        ''' </summary>
        Public Overloads Sub getPayrollActivationDateAsync(ByVal CDKey As String)
            Me.getPayrollActivationDateAsync(CDKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches OnGetPayrollActivationDateCompleted on first use.
        ''' </summary>
        Public Overloads Sub getPayrollActivationDateAsync(ByVal CDKey As String, ByVal userState As Object)
            If (Me._getPayrollActivationDateCallback Is Nothing) Then
                Me._getPayrollActivationDateCallback = AddressOf Me.OnGetPayrollActivationDateCompleted
            End If
            Me.InvokeAsync("getPayrollActivationDate", New Object() {CDKey}, Me._getPayrollActivationDateCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for getPayrollActivationDate.
        ''' </summary>
        Private Sub OnGetPayrollActivationDateCompleted(ByVal e As Object)
            If (Not (Me.getPayrollActivationDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The Integer result reaches subscribers through
                ' getPayrollActivationDateCompletedEventArgs.
                RaiseEvent getPayrollActivationDateCompleted(Me, New getPayrollActivationDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a CDKey string and returns a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getPayrollActiveModule", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function getPayrollActiveModule(ByVal CDKey As String) As System.Data.DataSet
            ' The one-element array holds CDKey.
            Dim results() As Object = Me.Invoke("getPayrollActiveModule", New Object() {CDKey})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as user state.
        ''' </summary>
        Public Overloads Sub getPayrollActiveModuleAsync(ByVal CDKey As String)
            Me.getPayrollActiveModuleAsync(CDKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches OnGetPayrollActiveModuleCompleted on first use.
        ''' </summary>
        Public Overloads Sub getPayrollActiveModuleAsync(ByVal CDKey As String, ByVal userState As Object)
            If (Me._getPayrollActiveModuleCallback Is Nothing) Then
                Me._getPayrollActiveModuleCallback = AddressOf Me.OnGetPayrollActiveModuleCompleted
            End If
            Me.InvokeAsync("getPayrollActiveModule", New Object() {CDKey}, Me._getPayrollActiveModuleCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for getPayrollActiveModule.
        ''' </summary>
        Private Sub OnGetPayrollActiveModuleCompleted(ByVal e As Object)
            If (Not (Me.getPayrollActiveModuleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getPayrollActiveModuleCompleted(Me, New getPayrollActiveModuleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' compid is sent as a String, although other operations pass CompanyID as a number.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getHeaderByID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function getHeaderByID(ByVal compid As String) As String
            ' The one-element array holds compid.
            Dim results() As Object = Me.Invoke("getHeaderByID", New Object() {compid})
            ' Returns the server's string unchanged.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as user state.
        ''' </summary>
        Public Overloads Sub getHeaderByIDAsync(ByVal compid As String)
            Me.getHeaderByIDAsync(compid, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches OnGetHeaderByIdCompleted on first use.
        ''' </summary>
        Public Overloads Sub getHeaderByIDAsync(ByVal compid As String, ByVal userState As Object)
            If (Me._getHeaderByIdCallback Is Nothing) Then
                Me._getHeaderByIdCallback = AddressOf Me.OnGetHeaderByIdCompleted
            End If
            Me.InvokeAsync("getHeaderByID", New Object() {compid}, Me._getHeaderByIdCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for getHeaderByID.
        ''' </summary>
        Private Sub OnGetHeaderByIdCompleted(ByVal e As Object)
            If (Not (Me.getHeaderByIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getHeaderByIDCompleted(Me, New getHeaderByIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a CDKey string and returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getCustomerID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function getCustomerID(ByVal CDKey As String) As String
            ' The one-element array holds CDKey.
            Dim results() As Object = Me.Invoke("getCustomerID", New Object() {CDKey})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as user state.
        ''' </summary>
        Public Overloads Sub getCustomerIDAsync(ByVal CDKey As String)
            Me.getCustomerIDAsync(CDKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' Caches OnGetCustomerIdCompleted on first use.
        ''' </summary>
        Public Overloads Sub getCustomerIDAsync(ByVal CDKey As String, ByVal userState As Object)
            If (Me._getCustomerIdCallback Is Nothing) Then
                Me._getCustomerIdCallback = AddressOf Me.OnGetCustomerIdCompleted
            End If
            ' Sends the same single argument as the synchronous getCustomerID.
            Me.InvokeAsync("getCustomerID", New Object() {CDKey}, Me._getCustomerIdCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for getCustomerID, and the last operation in this class.
        ''' </summary>
        Private Sub OnGetCustomerIdCompleted(ByVal e As Object)
            If (Not (Me.getCustomerIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' As with every handler here, the wrapped args carry Error and Cancelled alongside
                ' the result, so subscribers must check them first.
                RaiseEvent getCustomerIDCompleted(Me, New getCustomerIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
