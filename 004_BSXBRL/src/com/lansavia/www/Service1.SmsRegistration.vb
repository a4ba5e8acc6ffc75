' Wraps remote SOAP operations as ordinary methods on the Service1 client proxy, and gives each
' operation a blocking form and an event-based asynchronous form. The blocking form passes the
' operation name and a positional argument array to the inherited Invoke. Invoke serializes a
' document/literal wrapped request, waits for the reply and returns an object array, whose first
' element is cast to the declared return type. The asynchronous form creates its completion
' delegate on first use and caches it in a numbered field of its own, then passes it to
' InvokeAsync. That delegate later turns the base class's untyped InvokeCompletedEventArgs into
' operation-specific event args and raises the matching Completed event. Most operations carry the
' AuthHeaderValue SOAP header; testSMS does not.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.lansavia.www
    
    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for the asynchronous ActivateSMSServiceDealer call. InvokeAsync runs
        ''' it once a reply, a fault or a cancellation arrives, and its only job is to turn that
        ''' untyped result into the typed event.
        ''' </summary>
        Private Sub OnActivateSMSServiceDealerCompleted(ByVal arg As Object)
            ' ActivateSMSServiceDealerCompletedEvent is the event's backing delegate. When no
            ' handler is attached it is Nothing, and the finished call's result, error and
            ' cancellation are dropped without notice, so handlers must be attached before the
            ' call starts.
            If (Not (Me.ActivateSMSServiceDealerCompletedEvent) Is Nothing) Then
                ' The parameter is typed Object because the callback signature requires it. The
                ' base class hands in an InvokeCompletedEventArgs, and the cast recovers Results,
                ' Error, Cancelled and UserState from it.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are forwarded unchanged, so a failed or cancelled call still
                ' raises the event, and a handler must check them before it reads the result.
                ' UserState matches the event to the call that started it.
                RaiseEvent ActivateSMSServiceDealerCompleted(Me, New ActivateSMSServiceDealerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' With Literal use and Wrapped style, the request body is one element named after the
        ''' operation, and its children are named after the method's parameters, so renaming a
        ''' parameter changes the message on the wire. SoapHeader makes the base class send the
        ''' object held in the AuthHeaderValue member as a header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/test11", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function test11() As String
            ' New Object(-1) {} is a zero-length array, because the upper bound is -1. Element 0
            ' of the reply array is cast to String and comes back as Nothing when the reply
            ' carries no value.
            Return CType(Me.Invoke("test11", New Object(-1) {})(0),String)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so a handler of test11Completed cannot tell concurrent
        ''' calls started this way apart.
        ''' </summary>
        Public Overloads Sub test11Async()
            Me.test11Async(Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once without waiting. The result arrives later through test11Completed, which
        ''' is raised by OnTest11Completed.
        ''' </summary>
        Public Overloads Sub test11Async(ByVal userState As Object)
            ' The delegate is created on first use and cached per proxy instance, so later calls
            ' reuse it. Each operation has its own numbered field, which keeps every completion
            ' routed to its own handler.
            If (Me._completedCallback020 Is Nothing) Then
                Me._completedCallback020 = AddressOf Me.OnTest11Completed
            End If
            ' Uses the same operation name and empty argument array as the blocking call. The
            ' cached callback and userState go with the request and return to OnTest11Completed.
            Me.InvokeAsync("test11", New Object(-1) {}, Me._completedCallback020, userState)
        End Sub
        
        ''' <summary>
        ''' Same bridge as the other completion handlers; without a subscriber, the String result of
        ''' test11 is discarded.
        ''' </summary>
        Private Sub OnTest11Completed(ByVal arg As Object)
            If (Not (Me.test11CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent test11Completed(Me, New test11CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Header and binding match the other authenticated operations; only the action and the
        ''' operation name identify setDNDSMSService.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/setDNDSMSService", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function setDNDSMSService(ByVal CompanyID As Double, ByVal UserName As String) As Boolean
            ' Invoke pairs the array's values with this method's declared parameters by position,
            ' so the array must list CompanyID first and UserName second.
            Dim results() As Object = Me.Invoke("setDNDSMSService", New Object() {CompanyID, UserName})
            ' When the reply has no value, CType of Nothing to Boolean yields False, which looks
            ' the same as a real False. Server faults come out of Invoke as exceptions, not as
            ' False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Delegates to the three-argument overload with Nothing as userState.
        ''' </summary>
        Public Overloads Sub setDNDSMSServiceAsync(ByVal CompanyID As Double, ByVal UserName As String)
            Me.setDNDSMSServiceAsync(CompanyID, UserName, Nothing)
        End Sub
        
        Public Overloads Sub setDNDSMSServiceAsync(ByVal CompanyID As Double, ByVal UserName As String, ByVal userState As Object)
            ' _completedCallback021 belongs to setDNDSMSService alone; pointing it at another
            ' handler would raise the wrong Completed event.
            If (Me._completedCallback021 Is Nothing) Then
                Me._completedCallback021 = AddressOf Me.OnSetDNDSMSServiceCompleted
            End If
            ' The arguments are boxed into the array when the call is made, so changing the
            ' caller's variables afterwards does not affect the request.
            Me.InvokeAsync("setDNDSMSService", New Object() {CompanyID, UserName}, Me._completedCallback021, userState)
        End Sub
        
        Private Sub OnSetDNDSMSServiceCompleted(ByVal arg As Object)
            ' No subscriber means the Boolean result is dropped.
            If (Not (Me.setDNDSMSServiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent setDNDSMSServiceCompleted(Me, New setDNDSMSServiceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same argument list and Boolean result as setDNDSMSService. Only the operation name and
        ''' action differ, so edits to one must not be copied into the other by mistake.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/removeDNDSMSService", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function removeDNDSMSService(ByVal CompanyID As Double, ByVal UserName As String) As Boolean
            ' Arguments go in signature order, CompanyID then UserName.
            Dim results() As Object = Me.Invoke("removeDNDSMSService", New Object() {CompanyID, UserName})
            ' A missing value in the reply becomes False, as in setDNDSMSService.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub removeDNDSMSServiceAsync(ByVal CompanyID As Double, ByVal UserName As String)
            Me.removeDNDSMSServiceAsync(CompanyID, UserName, Nothing)
        End Sub
        
        Public Overloads Sub removeDNDSMSServiceAsync(ByVal CompanyID As Double, ByVal UserName As String, ByVal userState As Object)
            ' Cached in _completedCallback022, which no other operation uses.
            If (Me._completedCallback022 Is Nothing) Then
                Me._completedCallback022 = AddressOf Me.OnRemoveDNDSMSServiceCompleted
            End If
            Me.InvokeAsync("removeDNDSMSService", New Object() {CompanyID, UserName}, Me._completedCallback022, userState)
        End Sub
        
        Private Sub OnRemoveDNDSMSServiceCompleted(ByVal arg As Object)
            ' Raises removeDNDSMSServiceCompleted only when a handler is attached.
            If (Not (Me.removeDNDSMSServiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent removeDNDSMSServiceCompleted(Me, New removeDNDSMSServiceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments and returns a DataSet built from the reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getAllDNDActivatedCompany", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getAllDNDActivatedCompany() As System.Data.DataSet
            ' The DataSet is rebuilt from the schema and data in the reply, so its tables and
            ' columns are whatever the service sends. It is Nothing when the reply has no value.
            Dim results() As Object = Me.Invoke("getAllDNDActivatedCompany", New Object(-1) {})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub getAllDNDActivatedCompanyAsync()
            Me.getAllDNDActivatedCompanyAsync(Nothing)
        End Sub
        
        Public Overloads Sub getAllDNDActivatedCompanyAsync(ByVal userState As Object)
            ' The callback for getAllDNDActivatedCompany lives in _completedCallback023.
            If (Me._completedCallback023 Is Nothing) Then
                Me._completedCallback023 = AddressOf Me.OnGetAllDNDActivatedCompanyCompleted
            End If
            Me.InvokeAsync("getAllDNDActivatedCompany", New Object(-1) {}, Me._completedCallback023, userState)
        End Sub
        
        Private Sub OnGetAllDNDActivatedCompanyCompleted(ByVal arg As Object)
            ' The handler reads the DataSet from the event args, not from a return value.
            If (Not (Me.getAllDNDActivatedCompanyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getAllDNDActivatedCompanyCompleted(Me, New getAllDNDActivatedCompanyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends both keys under the AuthHeaderValue header and gets back a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckLastRegistration", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function CheckLastRegistration(ByVal CdKey As String, ByVal RegKey As String) As Boolean
            ' The order must stay CdKey then RegKey to match the parameter list; swapping the two
            ' variables at a call site would still compile, because both are Strings.
            Dim results() As Object = Me.Invoke("CheckLastRegistration", New Object() {CdKey, RegKey})
            ' A missing value in the reply becomes False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub CheckLastRegistrationAsync(ByVal CdKey As String, ByVal RegKey As String)
            Me.CheckLastRegistrationAsync(CdKey, RegKey, Nothing)
        End Sub
        
        Public Overloads Sub CheckLastRegistrationAsync(ByVal CdKey As String, ByVal RegKey As String, ByVal userState As Object)
            ' The callback for CheckLastRegistration is cached in _completedCallback024.
            If (Me._completedCallback024 Is Nothing) Then
                Me._completedCallback024 = AddressOf Me.OnCheckLastRegistrationCompleted
            End If
            Me.InvokeAsync("CheckLastRegistration", New Object() {CdKey, RegKey}, Me._completedCallback024, userState)
        End Sub
        
        Private Sub OnCheckLastRegistrationCompleted(ByVal arg As Object)
            ' Raises CheckLastRegistrationCompleted only when a handler is attached.
            If (Not (Me.CheckLastRegistrationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckLastRegistrationCompleted(Me, New CheckLastRegistrationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a single key string and returns a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckCDKey", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckCDKey(ByVal CdKey As String) As Boolean
            ' A one-element array holding CdKey; the reply's first element becomes the Boolean
            ' result.
            Dim results() As Object = Me.Invoke("CheckCDKey", New Object() {CdKey})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub CheckCDKeyAsync(ByVal CdKey As String)
            Me.CheckCDKeyAsync(CdKey, Nothing)
        End Sub
        
        Public Overloads Sub CheckCDKeyAsync(ByVal CdKey As String, ByVal userState As Object)
            ' The callback for CheckCDKey is cached in _completedCallback025.
            If (Me._completedCallback025 Is Nothing) Then
                Me._completedCallback025 = AddressOf Me.OnCheckCDKeyCompleted
            End If
            Me.InvokeAsync("CheckCDKey", New Object() {CdKey}, Me._completedCallback025, userState)
        End Sub
        
        Private Sub OnCheckCDKeyCompleted(ByVal arg As Object)
            ' Without a subscriber, the CheckCDKey result is discarded.
            If (Not (Me.CheckCDKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckCDKeyCompleted(Me, New CheckCDKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The attribute list has no SoapHeader, so the object in AuthHeaderValue is not sent with
        ''' this operation, unlike the operations around it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/testSMS", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function testSMS(ByVal CompanyID As Short, ByVal MobileDetail As String, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String) As String
            ' The seven values must stay in signature order; several adjacent parameters are
            ' Strings, so a misordering would compile and send text under the wrong element.
            Dim results() As Object = Me.Invoke("testSMS", New Object() {CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation})
            ' The String reply is returned as it arrives, and is Nothing when empty.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub testSMSAsync(ByVal CompanyID As Short, ByVal MobileDetail As String, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String)
            Me.testSMSAsync(CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation, Nothing)
        End Sub
        
        Public Overloads Sub testSMSAsync(ByVal CompanyID As Short, ByVal MobileDetail As String, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String, ByVal userState As Object)
            ' The callback for testSMS is cached in _completedCallback026.
            If (Me._completedCallback026 Is Nothing) Then
                Me._completedCallback026 = AddressOf Me.OnTestSMSCompleted
            End If
            ' The async form builds the same seven-element array, followed by the callback and
            ' userState.
            Me.InvokeAsync("testSMS", New Object() {CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation}, Me._completedCallback026, userState)
        End Sub
        
        Private Sub OnTestSMSCompleted(ByVal arg As Object)
            ' Raises testSMSCompleted only when a handler is attached.
            If (Not (Me.testSMSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent testSMSCompleted(Me, New testSMSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up details by DomainName and returns them as a DomainDetails object.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getDomainDetail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function getDomainDetail(ByVal DomainName As String) As DomainDetails
            Dim results() As Object = Me.Invoke("getDomainDetail", New Object() {DomainName})
            ' XmlSerializer fills DomainDetails from the reply element, so that type's public
            ' serializable members decide which data is read. The cast returns Nothing when no
            ' element is present.
            Return CType(results(0),DomainDetails)
        End Function
        
        Public Overloads Sub getDomainDetailAsync(ByVal DomainName As String)
            Me.getDomainDetailAsync(DomainName, Nothing)
        End Sub
        
        Public Overloads Sub getDomainDetailAsync(ByVal DomainName As String, ByVal userState As Object)
            ' The callback for getDomainDetail is cached in _completedCallback027.
            If (Me._completedCallback027 Is Nothing) Then
                Me._completedCallback027 = AddressOf Me.OnGetDomainDetailCompleted
            End If
            Me.InvokeAsync("getDomainDetail", New Object() {DomainName}, Me._completedCallback027, userState)
        End Sub
        
        Private Sub OnGetDomainDetailCompleted(ByVal arg As Object)
            ' Without a subscriber, the DomainDetails result is dropped.
            If (Not (Me.getDomainDetailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getDomainDetailCompleted(Me, New getDomainDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends txt and returns a ManagerInfo object deserialized from the reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getMan", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function getMan(ByVal txt As String) As ManagerInfo
            Dim results() As Object = Me.Invoke("getMan", New Object() {txt})
            ' Nothing when the reply carries no element.
            Return CType(results(0),ManagerInfo)
        End Function
        
        Public Overloads Sub getManAsync(ByVal txt As String)
            Me.getManAsync(txt, Nothing)
        End Sub
        
        Public Overloads Sub getManAsync(ByVal txt As String, ByVal userState As Object)
            ' The callback for getMan is cached in _completedCallback028.
            If (Me._completedCallback028 Is Nothing) Then
                Me._completedCallback028 = AddressOf Me.OnGetManCompleted
            End If
            Me.InvokeAsync("getMan", New Object() {txt}, Me._completedCallback028, userState)
        End Sub
        
        Private Sub OnGetManCompleted(ByVal arg As Object)
            If (Not (Me.getManCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getManCompleted(Me, New getManCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same argument and return type as getMan, but a different operation name and action, so
        ''' the service dispatches it to a different method.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getManNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function getManNew(ByVal txt As String) As ManagerInfo
            ' Only the operation name passed to Invoke separates this call from getMan.
            Dim results() As Object = Me.Invoke("getManNew", New Object() {txt})
            Return CType(results(0),ManagerInfo)
        End Function
        
        Public Overloads Sub getManNewAsync(ByVal txt As String)
            Me.getManNewAsync(txt, Nothing)
        End Sub
        
        Public Overloads Sub getManNewAsync(ByVal txt As String, ByVal userState As Object)
            ' The callback for getManNew is cached in _completedCallback029, kept apart from
            ' getMan's callback.
            If (Me._completedCallback029 Is Nothing) Then
                Me._completedCallback029 = AddressOf Me.OnGetManNewCompleted
            End If
            Me.InvokeAsync("getManNew", New Object() {txt}, Me._completedCallback029, userState)
        End Sub
        
        Private Sub OnGetManNewCompleted(ByVal arg As Object)
            ' Raises getManNewCompleted only when a handler is attached.
            If (Not (Me.getManNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getManNewCompleted(Me, New getManNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' CompanyID and Place are both Shorts. The reply is a DataSet whose shape is set by the
        ''' service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getSMSSenderName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function getSMSSenderName(ByVal CompanyID As Short, ByVal Place As Short) As System.Data.DataSet
            ' The order is CompanyID then Place; both are Shorts, so swapping them would compile
            ' silently.
            Dim results() As Object = Me.Invoke("getSMSSenderName", New Object() {CompanyID, Place})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub getSMSSenderNameAsync(ByVal CompanyID As Short, ByVal Place As Short)
            Me.getSMSSenderNameAsync(CompanyID, Place, Nothing)
        End Sub
        
        Public Overloads Sub getSMSSenderNameAsync(ByVal CompanyID As Short, ByVal Place As Short, ByVal userState As Object)
            ' The callback for getSMSSenderName is cached in _completedCallback030.
            If (Me._completedCallback030 Is Nothing) Then
                Me._completedCallback030 = AddressOf Me.OnGetSMSSenderNameCompleted
            End If
            Me.InvokeAsync("getSMSSenderName", New Object() {CompanyID, Place}, Me._completedCallback030, userState)
        End Sub
        
        Private Sub OnGetSMSSenderNameCompleted(ByVal arg As Object)
            If (Not (Me.getSMSSenderNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getSMSSenderNameCompleted(Me, New getSMSSenderNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Stores a sender name and mobile number for a CompanyID and Place, and reports the
        ''' outcome as a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/setSMSSenderName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function setSMSSenderName(ByVal SenderName As String, ByVal MobileNumber As String, ByVal CompanyID As Short, ByVal Place As Short) As Boolean
            ' Argument order here is SenderName, MobileNumber, CompanyID, Place, so the two Shorts
            ' come last. In getSMSSenderName they come first.
            Dim results() As Object = Me.Invoke("setSMSSenderName", New Object() {SenderName, MobileNumber, CompanyID, Place})
            ' A missing value becomes False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub setSMSSenderNameAsync(ByVal SenderName As String, ByVal MobileNumber As String, ByVal CompanyID As Short, ByVal Place As Short)
            Me.setSMSSenderNameAsync(SenderName, MobileNumber, CompanyID, Place, Nothing)
        End Sub
        
        Public Overloads Sub setSMSSenderNameAsync(ByVal SenderName As String, ByVal MobileNumber As String, ByVal CompanyID As Short, ByVal Place As Short, ByVal userState As Object)
            ' The callback for setSMSSenderName is cached in _completedCallback031.
            If (Me._completedCallback031 Is Nothing) Then
                Me._completedCallback031 = AddressOf Me.OnSetSMSSenderNameCompleted
            End If
            Me.InvokeAsync("setSMSSenderName", New Object() {SenderName, MobileNumber, CompanyID, Place}, Me._completedCallback031, userState)
        End Sub
        
        Private Sub OnSetSMSSenderNameCompleted(ByVal arg As Object)
            ' Raises setSMSSenderNameCompleted only when a handler is attached.
            If (Not (Me.setSMSSenderNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent setSMSSenderNameCompleted(Me, New setSMSSenderNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SenderID is a Double while CompanyID and Place are Shorts, so a SenderID read from a
        ''' getSMSSenderName DataSet may need converting.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteSMSSenderName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function DeleteSMSSenderName(ByVal SenderID As Double, ByVal CompanyID As Short, ByVal Place As Short) As Boolean
            ' The order is SenderID, CompanyID, Place.
            Dim results() As Object = Me.Invoke("DeleteSMSSenderName", New Object() {SenderID, CompanyID, Place})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub DeleteSMSSenderNameAsync(ByVal SenderID As Double, ByVal CompanyID As Short, ByVal Place As Short)
            Me.DeleteSMSSenderNameAsync(SenderID, CompanyID, Place, Nothing)
        End Sub
        
        Public Overloads Sub DeleteSMSSenderNameAsync(ByVal SenderID As Double, ByVal CompanyID As Short, ByVal Place As Short, ByVal userState As Object)
            ' The callback for DeleteSMSSenderName is cached in _completedCallback032.
            If (Me._completedCallback032 Is Nothing) Then
                Me._completedCallback032 = AddressOf Me.OnDeleteSMSSenderNameCompleted
            End If
            Me.InvokeAsync("DeleteSMSSenderName", New Object() {SenderID, CompanyID, Place}, Me._completedCallback032, userState)
        End Sub
        
        Private Sub OnDeleteSMSSenderNameCompleted(ByVal arg As Object)
            ' Without a subscriber, the delete outcome is discarded.
            If (Not (Me.DeleteSMSSenderNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteSMSSenderNameCompleted(Me, New DeleteSMSSenderNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns an Integer for a CDKey; the meaning of the number is set by the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getPayrollActivationDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function getPayrollActivationDate(ByVal CDKey As String) As Integer
            Dim results() As Object = Me.Invoke("getPayrollActivationDate", New Object() {CDKey})
            ' CType of a missing value to Integer yields 0, so 0 cannot be told apart from an
            ' empty reply.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub getPayrollActivationDateAsync(ByVal CDKey As String)
            Me.getPayrollActivationDateAsync(CDKey, Nothing)
        End Sub
        
        Public Overloads Sub getPayrollActivationDateAsync(ByVal CDKey As String, ByVal userState As Object)
            ' The callback for getPayrollActivationDate is cached in _completedCallback033.
            If (Me._completedCallback033 Is Nothing) Then
                Me._completedCallback033 = AddressOf Me.OnGetPayrollActivationDateCompleted
            End If
            Me.InvokeAsync("getPayrollActivationDate", New Object() {CDKey}, Me._completedCallback033, userState)
        End Sub
        
        Private Sub OnGetPayrollActivationDateCompleted(ByVal arg As Object)
            ' Raises getPayrollActivationDateCompleted only when a handler is attached.
            If (Not (Me.getPayrollActivationDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getPayrollActivationDateCompleted(Me, New getPayrollActivationDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a DataSet for a CDKey, with tables and columns defined by the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getPayrollActiveModule", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getPayrollActiveModule(ByVal CDKey As String) As System.Data.DataSet
            ' A one-element array holding CDKey.
            Dim results() As Object = Me.Invoke("getPayrollActiveModule", New Object() {CDKey})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub getPayrollActiveModuleAsync(ByVal CDKey As String)
            Me.getPayrollActiveModuleAsync(CDKey, Nothing)
        End Sub
        
        Public Overloads Sub getPayrollActiveModuleAsync(ByVal CDKey As String, ByVal userState As Object)
            ' The callback for getPayrollActiveModule is cached in _completedCallback034.
            If (Me._completedCallback034 Is Nothing) Then
                Me._completedCallback034 = AddressOf Me.OnGetPayrollActiveModuleCompleted
            End If
            Me.InvokeAsync("getPayrollActiveModule", New Object() {CDKey}, Me._completedCallback034, userState)
        End Sub
        
        Private Sub OnGetPayrollActiveModuleCompleted(ByVal arg As Object)
            If (Not (Me.getPayrollActiveModuleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getPayrollActiveModuleCompleted(Me, New getPayrollActiveModuleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' compid is a String here, while CompanyID is numeric in the other operations, so a
        ''' numeric ID must be turned into text before this call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getHeaderByID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getHeaderByID(ByVal compid As String) As String
            Dim results() As Object = Me.Invoke("getHeaderByID", New Object() {compid})
            ' The String reply is returned unchanged, and is Nothing when empty.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub getHeaderByIDAsync(ByVal compid As String)
            Me.getHeaderByIDAsync(compid, Nothing)
        End Sub
        
        Public Overloads Sub getHeaderByIDAsync(ByVal compid As String, ByVal userState As Object)
            ' The callback for getHeaderByID is cached in _completedCallback035, the last numbered
            ' callback field used here.
            If (Me._completedCallback035 Is Nothing) Then
                Me._completedCallback035 = AddressOf Me.OnGetHeaderByIDCompleted
            End If
            Me.InvokeAsync("getHeaderByID", New Object() {compid}, Me._completedCallback035, userState)
        End Sub
        
        Private Sub OnGetHeaderByIDCompleted(ByVal arg As Object)
            ' Raises getHeaderByIDCompleted only when a handler is attached; otherwise the String
            ' result is dropped.
            If (Not (Me.getHeaderByIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getHeaderByIDCompleted(Me, New getHeaderByIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
