' Wraps a remote SOAP web service so the rest of the program can call its license, server, mail,
' feedback, SMS balance and bulk SMS operations as ordinary methods. Each operation has the same
' three parts: a blocking method that hands the operation name and an argument array to Invoke and
' casts the first result, an async pair that starts the same call through InvokeAsync with a
' cached callback delegate, and a private completion handler that turns the library's completion
' data into the operation's own event. The callback fields and events are instance state shared by
' all calls on this object.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.lansavia.www

    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Completion handler for the DSC status check. Its async starter passes it to InvokeAsync
        ''' as the callback, and it raises the matching typed event.
        ''' </summary>
        Private Sub OnCheckFinSysDSCStatusCompleted(ByVal arg As Object)
            ' In VB the hidden CheckFinSysDSCStatusCompletedEvent field is the delegate behind the
            ' event and is Nothing until a handler is attached. The test skips the cast and the
            ' allocation when nobody listens, so a finished call with no subscribers, including
            ' one that failed, is dropped without notice.
            If (Not (Me.CheckFinSysDSCStatusCompletedEvent) Is Nothing) Then
                ' InvokeAsync always hands its callback an InvokeCompletedEventArgs boxed as
                ' Object. That object carries the results array, any exception, the cancelled flag
                ' and the caller's userState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array travels with Error, Cancelled and UserState. A handler
                ' should check Error and Cancelled before reading any result.
                RaiseEvent CheckFinSysDSCStatusCompleted(Me, New CheckFinSysDSCStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' SoapHeader makes the value of the AuthHeaderValue member go out in the SOAP header of
        ''' this request. Only this operation and GetServer carry it in this file. Literal/Wrapped
        ''' means the arguments are sent inside one element named for the operation, with one child
        ''' per parameter named after the parameter. Renaming ComName or auPan therefore changes the
        ''' message on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckFinSysLic", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckFinSysLic(ByVal ComName As String, ByVal auPan As String) As Boolean
            ' Invoke looks up this proxy method by the name string to read its SOAP attributes, so
            ' the string must match the method name exactly. The array must list the arguments in
            ' declaration order. The call blocks until the reply arrives, and a SOAP fault comes
            ' back as a SoapException.
            Dim results() As Object = Me.Invoke("CheckFinSysLic", New Object() {ComName, auPan})
            ' Invoke puts the return value at index 0, followed by any out or ref values, so
            ' element 0 is the Boolean the service returned.
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Overload for callers that do not need to tell calls apart; it forwards Nothing as the
        ''' userState.
        ''' </summary>
        Public Overloads Sub CheckFinSysLicAsync(ByVal ComName As String, ByVal auPan As String)
            Me.CheckFinSysLicAsync(ComName, auPan, Nothing)
        End Sub

        ''' <summary>
        ''' userState comes back unchanged in the completion event and is the key for CancelAsync.
        ''' The library rejects a non-null state that is already in use by another pending call, so
        ''' simultaneous calls need distinct objects.
        ''' </summary>
        Public Overloads Sub CheckFinSysLicAsync(ByVal ComName As String, ByVal auPan As String, ByVal userState As Object)
            ' The delegate is created on the first async call and kept in the field, so later
            ' calls reuse one SendOrPostCallback instead of allocating a new one each time.
            If (Me._checkFinSysLicCallback Is Nothing) Then
                Me._checkFinSysLicCallback = AddressOf Me.OnCheckFinSysLicCompleted
            End If
            ' InvokeAsync returns at once. The callback runs through an AsyncOperation on the
            ' caller's synchronization context, which is the UI thread in Windows Forms and a pool
            ' thread where there is no context. Event handlers must be ready for either.
            Me.InvokeAsync("CheckFinSysLic", New Object() {ComName, auPan}, Me._checkFinSysLicCallback, userState)
        End Sub

        ''' <summary>
        ''' Same pattern as the DSC handler. It raises CheckFinSysLicCompleted with typed args that
        ''' wrap the results array.
        ''' </summary>
        Private Sub OnCheckFinSysLicCompleted(ByVal arg As Object)
            If (Not (Me.CheckFinSysLicCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckFinSysLicCompleted(Me, New CheckFinSysLicCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The same attributes as CheckFinSysLic in the other order. The order of attributes has no
        ''' effect, so this call also sends the AuthHeaderValue header.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetServer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function GetServer() As Integer
            ' New Object(-1) {} gives an upper bound of -1, that is an empty array, which matches
            ' an operation with no parameters.
            Dim results() As Object = Me.Invoke("GetServer", New Object(-1) {})
            ' Element 0 is the returned Integer, unboxed by CType. An empty or differently typed
            ' result would fail here with an exception instead of returning a default.
            Return CType(results(0), Integer)
        End Function

        ''' <summary>
        ''' Forwards with Nothing as the state, so at most one such stateless GetServer call should
        ''' be pending at a time.
        ''' </summary>
        Public Overloads Sub GetServerAsync()
            Me.GetServerAsync(Nothing)
        End Sub

        Public Overloads Sub GetServerAsync(ByVal userState As Object)
            ' The numbered field plays the same role as the named callback fields: one cached
            ' delegate per operation, shared by all its async calls.
            If (Me._completedCallback099 Is Nothing) Then
                Me._completedCallback099 = AddressOf Me.OnGetServerCompleted
            End If
            Me.InvokeAsync("GetServer", New Object(-1) {}, Me._completedCallback099, userState)
        End Sub

        ''' <summary>
        ''' Raises GetServerCompleted with typed args built from the full results array.
        ''' </summary>
        Private Sub OnGetServerCompleted(ByVal arg As Object)
            If (Not (Me.GetServerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetServerCompleted(Me, New GetServerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Unlike the two calls above, this operation has no SoapHeader attribute, so the request
        ''' goes out without the AuthHeaderValue header. The DataSet is written into the body
        ''' through its own XML serialization, which includes its schema.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendAllMail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SendAllMail(ByVal DS As DataSet, ByVal Subject As String, ByVal Body As String)
            ' The operation returns nothing, so the caller gets no value. A server fault still
            ' surfaces here as an exception.
            Dim results() As Object = Me.Invoke("SendAllMail", New Object() {DS, Subject, Body})
        End Sub

        ''' <summary>
        ''' Forwards with Nothing as the state.
        ''' </summary>
        Public Overloads Sub SendAllMailAsync(ByVal DS As DataSet, ByVal Subject As String, ByVal Body As String)
            Me.SendAllMailAsync(DS, Subject, Body, Nothing)
        End Sub

        Public Overloads Sub SendAllMailAsync(ByVal DS As DataSet, ByVal Subject As String, ByVal Body As String, ByVal userState As Object)
            ' The delegate is cached on first use, as in the other async starters.
            If (Me._completedCallback100 Is Nothing) Then
                Me._completedCallback100 = AddressOf Me.OnSendAllMailCompleted
            End If
            Me.InvokeAsync("SendAllMail", New Object() {DS, Subject, Body}, Me._completedCallback100, userState)
        End Sub

        ''' <summary>
        ''' Operations with no return value report completion through plain AsyncCompletedEventArgs.
        ''' </summary>
        Private Sub OnSendAllMailCompleted(ByVal arg As Object)
            If (Not (Me.SendAllMailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Only the error, the cancel flag and the state are passed on; Results is left out
                ' because the operation returns nothing.
                RaiseEvent SendAllMailCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The product ID and the serial range are typed Double and go out as xs:double. Whole
        ''' numbers up to 2^53 are exact, so a range from 1 to 50 arrives as 1 and 50, and
        ''' fractional values are not rounded on the client. No header is attached.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendAllMail_WithTable", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SendAllMail_WithTable(ByVal strProductID As Double, ByVal strStartSl As Double, ByVal strToSl As Double, ByVal FromField As String, ByVal Subject As String, ByVal Body As String, ByVal UserName As String)
            ' Seven arguments in declaration order. The wrapped message pairs them with child
            ' elements by parameter name, so reordering the signature without changing this array
            ' would send values under the wrong names.
            Dim results() As Object = Me.Invoke("SendAllMail_WithTable", New Object() {strProductID, strStartSl, strToSl, FromField, Subject, Body, UserName})
        End Sub

        Public Overloads Sub SendAllMail_WithTableAsync(ByVal strProductID As Double, ByVal strStartSl As Double, ByVal strToSl As Double, ByVal FromField As String, ByVal Subject As String, ByVal Body As String, ByVal UserName As String)
            ' Forwards every argument unchanged and adds a Nothing state.
            Me.SendAllMail_WithTableAsync(strProductID, strStartSl, strToSl, FromField, Subject, Body, UserName, Nothing)
        End Sub

        Public Overloads Sub SendAllMail_WithTableAsync(ByVal strProductID As Double, ByVal strStartSl As Double, ByVal strToSl As Double, ByVal FromField As String, ByVal Subject As String, ByVal Body As String, ByVal UserName As String, ByVal userState As Object)
            ' Stores the delegate on the first call so every SendAllMail_WithTable async call
            ' shares it.
            If (Me._completedCallback101 Is Nothing) Then
                Me._completedCallback101 = AddressOf Me.OnSendAllMailWithTableCompleted
            End If
            Me.InvokeAsync("SendAllMail_WithTable", New Object() {strProductID, strStartSl, strToSl, FromField, Subject, Body, UserName}, Me._completedCallback101, userState)
        End Sub

        ''' <summary>
        ''' The handler name drops the underscore, but it raises SendAllMail_WithTableCompleted, the
        ''' event that callers attach to.
        ''' </summary>
        Private Sub OnSendAllMailWithTableCompleted(ByVal arg As Object)
            If (Not (Me.SendAllMail_WithTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendAllMail_WithTableCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The recipient list travels as one string, not an array. Whatever separators the caller
        ''' puts in it are sent exactly as they are.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddAllMails", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub AddAllMails(ByVal alist_Emails As String, ByVal ProductID As Double)
            ' Blocks until the service confirms, and nothing is returned.
            Dim results() As Object = Me.Invoke("AddAllMails", New Object() {alist_Emails, ProductID})
        End Sub

        Public Overloads Sub AddAllMailsAsync(ByVal alist_Emails As String, ByVal ProductID As Double)
            ' Forwards with Nothing as the state.
            Me.AddAllMailsAsync(alist_Emails, ProductID, Nothing)
        End Sub

        Public Overloads Sub AddAllMailsAsync(ByVal alist_Emails As String, ByVal ProductID As Double, ByVal userState As Object)
            ' A named field like _checkFinSysLicCallback, with the same lazy one-time set-up as
            ' the numbered fields.
            If (Me._addAllMailsCallback Is Nothing) Then
                Me._addAllMailsCallback = AddressOf Me.OnAddAllMailsCompleted
            End If
            Me.InvokeAsync("AddAllMails", New Object() {alist_Emails, ProductID}, Me._addAllMailsCallback, userState)
        End Sub

        ''' <summary>
        ''' Raises AddAllMailsCompleted with only error, cancel and state information.
        ''' </summary>
        Private Sub OnAddAllMailsCompleted(ByVal arg As Object)
            If (Not (Me.AddAllMailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddAllMailsCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes a key and a token as plain body parameters. No SOAP header is attached to this
        ''' operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getClient", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getClient(ByVal CDKEY As String, ByVal publicToken As String) As String
            ' The name string matches the lowercase-first method name exactly, as Invoke's lookup
            ' requires.
            Dim results() As Object = Me.Invoke("getClient", New Object() {CDKEY, publicToken})
            ' Element 0 is cast to String; CType leaves a Nothing value as Nothing instead of
            ' throwing.
            Return CType(results(0), String)
        End Function

        Public Overloads Sub getClientAsync(ByVal CDKEY As String, ByVal publicToken As String)
            Me.getClientAsync(CDKEY, publicToken, Nothing)
        End Sub

        Public Overloads Sub getClientAsync(ByVal CDKEY As String, ByVal publicToken As String, ByVal userState As Object)
            ' Caches the delegate for getClient on the first async call.
            If (Me._completedCallback103 Is Nothing) Then
                Me._completedCallback103 = AddressOf Me.OnGetClientCompleted
            End If
            Me.InvokeAsync("getClient", New Object() {CDKEY, publicToken}, Me._completedCallback103, userState)
        End Sub

        ''' <summary>
        ''' Raises getClientCompleted with typed args that carry the string result.
        ''' </summary>
        Private Sub OnGetClientCompleted(ByVal arg As Object)
            If (Not (Me.getClientCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getClientCompleted(Me, New getClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Six text fields are sent in order as separate elements of the wrapped request, with no
        ''' header and no return value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertbVATFeedBack", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub InsertbVATFeedBack(ByVal Name As String, ByVal CompanyName As String, ByVal Address As String, ByVal Phone As String, ByVal Mobile As String, ByVal Email As String)
            Dim results() As Object = Me.Invoke("InsertbVATFeedBack", New Object() {Name, CompanyName, Address, Phone, Mobile, Email})
        End Sub

        Public Overloads Sub InsertbVATFeedBackAsync(ByVal Name As String, ByVal CompanyName As String, ByVal Address As String, ByVal Phone As String, ByVal Mobile As String, ByVal Email As String)
            ' Forwards with Nothing as the state.
            Me.InsertbVATFeedBackAsync(Name, CompanyName, Address, Phone, Mobile, Email, Nothing)
        End Sub

        Public Overloads Sub InsertbVATFeedBackAsync(ByVal Name As String, ByVal CompanyName As String, ByVal Address As String, ByVal Phone As String, ByVal Mobile As String, ByVal Email As String, ByVal userState As Object)
            ' The delegate is built once per proxy instance and reused afterwards.
            If (Me._completedCallback104 Is Nothing) Then
                Me._completedCallback104 = AddressOf Me.OnInsertbVATFeedBackCompleted
            End If
            Me.InvokeAsync("InsertbVATFeedBack", New Object() {Name, CompanyName, Address, Phone, Mobile, Email}, Me._completedCallback104, userState)
        End Sub

        ''' <summary>
        ''' Passes the error, cancel flag and state to InsertbVATFeedBackCompleted subscribers.
        ''' </summary>
        Private Sub OnInsertbVATFeedBackCompleted(ByVal arg As Object)
            If (Not (Me.InsertbVATFeedBackCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertbVATFeedBackCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Ten parameters; ExistingCustomer is a Double, not a Boolean, so the caller supplies the
        ''' numeric value the service expects.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertDemoFeedback", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub InsertDemoFeedback(ByVal ContactPerson As String, ByVal CompanyName As String, ByVal Address As String, ByVal Phone As String, ByVal Mobile As String, ByVal Email As String, ByVal Product As String, ByVal ExistingCustomer As Double, ByVal ExecutiveName As String, ByVal DemoFor As String)
            ' The array must keep the ten-argument order of the signature. Each value is
            ' serialized under its parameter's name.
            Dim results() As Object = Me.Invoke("InsertDemoFeedback", New Object() {ContactPerson, CompanyName, Address, Phone, Mobile, Email, Product, ExistingCustomer, ExecutiveName, DemoFor})
        End Sub

        Public Overloads Sub InsertDemoFeedbackAsync(ByVal ContactPerson As String, ByVal CompanyName As String, ByVal Address As String, ByVal Phone As String, ByVal Mobile As String, ByVal Email As String, ByVal Product As String, ByVal ExistingCustomer As Double, ByVal ExecutiveName As String, ByVal DemoFor As String)
            ' Forwards all ten arguments plus a Nothing state.
            Me.InsertDemoFeedbackAsync(ContactPerson, CompanyName, Address, Phone, Mobile, Email, Product, ExistingCustomer, ExecutiveName, DemoFor, Nothing)
        End Sub

        Public Overloads Sub InsertDemoFeedbackAsync(ByVal ContactPerson As String, ByVal CompanyName As String, ByVal Address As String, ByVal Phone As String, ByVal Mobile As String, ByVal Email As String, ByVal Product As String, ByVal ExistingCustomer As Double, ByVal ExecutiveName As String, ByVal DemoFor As String, ByVal userState As Object)
            ' Caches the delegate for InsertDemoFeedback on first use.
            If (Me._completedCallback105 Is Nothing) Then
                Me._completedCallback105 = AddressOf Me.OnInsertDemoFeedbackCompleted
            End If
            Me.InvokeAsync("InsertDemoFeedback", New Object() {ContactPerson, CompanyName, Address, Phone, Mobile, Email, Product, ExistingCustomer, ExecutiveName, DemoFor}, Me._completedCallback105, userState)
        End Sub

        Private Sub OnInsertDemoFeedbackCompleted(ByVal arg As Object)
            If (Not (Me.InsertDemoFeedbackCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Only completion status is reported, because the operation returns nothing.
                RaiseEvent InsertDemoFeedbackCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' CompanyID is a Short, so only IDs from -32768 to 32767 can be passed. A larger Integer
        ''' fails when the caller converts it, before any request is sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getBalanceSMS", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getBalanceSMS(ByVal CompanyID As Short) As Double
            ' The boxed Short is written as xs:short in the wrapped request.
            Dim results() As Object = Me.Invoke("getBalanceSMS", New Object() {CompanyID})
            ' Element 0 is the balance, cast to Double.
            Return CType(results(0), Double)
        End Function

        Public Overloads Sub getBalanceSMSAsync(ByVal CompanyID As Short)
            ' Forwards with Nothing as the state.
            Me.getBalanceSMSAsync(CompanyID, Nothing)
        End Sub

        Public Overloads Sub getBalanceSMSAsync(ByVal CompanyID As Short, ByVal userState As Object)
            ' Caches the delegate for getBalanceSMS on first use.
            If (Me._completedCallback106 Is Nothing) Then
                Me._completedCallback106 = AddressOf Me.OnGetBalanceSMSCompleted
            End If
            Me.InvokeAsync("getBalanceSMS", New Object() {CompanyID}, Me._completedCallback106, userState)
        End Sub

        Private Sub OnGetBalanceSMSCompleted(ByVal arg As Object)
            If (Not (Me.getBalanceSMSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args receive the results array that holds the Double balance.
                RaiseEvent getBalanceSMSCompleted(Me, New getBalanceSMSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' A separate operation from getBalanceSMS with an extra Place argument. It has its own
        ''' name string, callback field and event, so results from the two balance calls never reach
        ''' each other's handlers.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/newgetBalanceSMS", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function newgetBalanceSMS(ByVal CompanyID As Short, ByVal Place As Short) As Double
            ' Both Short arguments are sent in declaration order.
            Dim results() As Object = Me.Invoke("newgetBalanceSMS", New Object() {CompanyID, Place})
            Return CType(results(0), Double)
        End Function

        Public Overloads Sub newgetBalanceSMSAsync(ByVal CompanyID As Short, ByVal Place As Short)
            Me.newgetBalanceSMSAsync(CompanyID, Place, Nothing)
        End Sub

        Public Overloads Sub newgetBalanceSMSAsync(ByVal CompanyID As Short, ByVal Place As Short, ByVal userState As Object)
            ' Caches the delegate for newgetBalanceSMS on first use.
            If (Me._completedCallback107 Is Nothing) Then
                Me._completedCallback107 = AddressOf Me.OnNewgetBalanceSMSCompleted
            End If
            Me.InvokeAsync("newgetBalanceSMS", New Object() {CompanyID, Place}, Me._completedCallback107, userState)
        End Sub

        Private Sub OnNewgetBalanceSMSCompleted(ByVal arg As Object)
            If (Not (Me.newgetBalanceSMSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises newgetBalanceSMSCompleted with the results array that holds the balance.
                RaiseEvent newgetBalanceSMSCompleted(Me, New newgetBalanceSMSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Inside this method, sender is an ordinary String parameter. It goes out as a child
        ''' element named sender, like the other six arguments.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendBulkSMSWithoutDelete", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SendBulkSMSWithoutDelete(ByVal CompanyID As Short, ByVal MobileDetail As String, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String)
            ' Blocks until the service replies, and nothing is returned.
            Dim results() As Object = Me.Invoke("SendBulkSMSWithoutDelete", New Object() {CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation})
        End Sub

        Public Overloads Sub SendBulkSMSWithoutDeleteAsync(ByVal CompanyID As Short, ByVal MobileDetail As String, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String)
            ' Forwards with Nothing as the state.
            Me.SendBulkSMSWithoutDeleteAsync(CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation, Nothing)
        End Sub

        Public Overloads Sub SendBulkSMSWithoutDeleteAsync(ByVal CompanyID As Short, ByVal MobileDetail As String, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String, ByVal userState As Object)
            ' Caches the delegate for SendBulkSMSWithoutDelete on first use.
            If (Me._completedCallback108 Is Nothing) Then
                Me._completedCallback108 = AddressOf Me.OnSendBulkSMSWithoutDeleteCompleted
            End If
            Me.InvokeAsync("SendBulkSMSWithoutDelete", New Object() {CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation}, Me._completedCallback108, userState)
        End Sub

        Private Sub OnSendBulkSMSWithoutDeleteCompleted(ByVal arg As Object)
            If (Not (Me.SendBulkSMSWithoutDeleteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Reports only completion status, because the operation returns nothing.
                RaiseEvent SendBulkSMSWithoutDeleteCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same parameters as SendBulkSMSWithoutDelete except that MobileDetail is an SMSDetail
        ''' object. The serializer writes that object's public members as nested elements, so the
        ''' wire shape differs even though the parameter name is the same.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendBulkSMSWithoutDeletenew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SendBulkSMSWithoutDeletenew(ByVal CompanyID As Short, ByVal MobileDetail As SMSDetail, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String)
            ' The name string, not the signature, picks the operation, so this string must keep
            ' the lowercase new suffix.
            Dim results() As Object = Me.Invoke("SendBulkSMSWithoutDeletenew", New Object() {CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation})
        End Sub

        Public Overloads Sub SendBulkSMSWithoutDeletenewAsync(ByVal CompanyID As Short, ByVal MobileDetail As SMSDetail, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String)
            Me.SendBulkSMSWithoutDeletenewAsync(CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation, Nothing)
        End Sub

        ''' <summary>
        ''' The state, if given, must be unique among pending calls and comes back in the completion
        ''' event.
        ''' </summary>
        Public Overloads Sub SendBulkSMSWithoutDeletenewAsync(ByVal CompanyID As Short, ByVal MobileDetail As SMSDetail, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String, ByVal userState As Object)
            If (Me._completedCallback109 Is Nothing) Then
                ' Caches the delegate for SendBulkSMSWithoutDeletenew on first use.
                Me._completedCallback109 = AddressOf Me.OnSendBulkSMSWithoutDeletenewCompleted
            End If
            Me.InvokeAsync("SendBulkSMSWithoutDeletenew", New Object() {CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation}, Me._completedCallback109, userState)
        End Sub

        Private Sub OnSendBulkSMSWithoutDeletenewCompleted(ByVal arg As Object)
            If (Not (Me.SendBulkSMSWithoutDeletenewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises SendBulkSMSWithoutDeletenewCompleted with error, cancel and state only.
                RaiseEvent SendBulkSMSWithoutDeletenewCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends one sender name and returns the service's string reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ActivateSenderID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ActivateSenderID(ByVal SenderName As String) As String
            Dim results() As Object = Me.Invoke("ActivateSenderID", New Object() {SenderName})
            ' Element 0 is cast to String and returned as it came from the service.
            Return CType(results(0), String)
        End Function

        Public Overloads Sub ActivateSenderIDAsync(ByVal SenderName As String)
            Me.ActivateSenderIDAsync(SenderName, Nothing)
        End Sub

        Public Overloads Sub ActivateSenderIDAsync(ByVal SenderName As String, ByVal userState As Object)
            ' Uses a named cache field; the delegate is created once and reused.
            If (Me._activateSenderIDCallback Is Nothing) Then
                Me._activateSenderIDCallback = AddressOf Me.OnActivateSenderIDCompleted
            End If
            Me.InvokeAsync("ActivateSenderID", New Object() {SenderName}, Me._activateSenderIDCallback, userState)
        End Sub

        Private Sub OnActivateSenderIDCompleted(ByVal arg As Object)
            If (Not (Me.ActivateSenderIDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args wrap the results array that holds the returned string.
                RaiseEvent ActivateSenderIDCompleted(Me, New ActivateSenderIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same signature as SendBulkSMSWithoutDelete. Only the name string and the SOAPAction in
        ''' the attribute tell the two operations apart, so copying one method to make the other
        ''' requires changing both.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendBulkSMS", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SendBulkSMS(ByVal CompanyID As Short, ByVal MobileDetail As String, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String)
            ' Seven arguments in declaration order, no return value.
            Dim results() As Object = Me.Invoke("SendBulkSMS", New Object() {CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation})
        End Sub

        Public Overloads Sub SendBulkSMSAsync(ByVal CompanyID As Short, ByVal MobileDetail As String, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String)
            ' Forwards with Nothing as the state.
            Me.SendBulkSMSAsync(CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation, Nothing)
        End Sub

        Public Overloads Sub SendBulkSMSAsync(ByVal CompanyID As Short, ByVal MobileDetail As String, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String, ByVal userState As Object)
            ' Caches the delegate for SendBulkSMS on first use.
            If (Me._completedCallback111 Is Nothing) Then
                Me._completedCallback111 = AddressOf Me.OnSendBulkSMSCompleted
            End If
            Me.InvokeAsync("SendBulkSMS", New Object() {CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation}, Me._completedCallback111, userState)
        End Sub

        Private Sub OnSendBulkSMSCompleted(ByVal arg As Object)
            If (Not (Me.SendBulkSMSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises SendBulkSMSCompleted with error, cancel and state only.
                RaiseEvent SendBulkSMSCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Shadows replaces the inherited member on this type and forwards to it. Callers cancel a
        ''' pending async call by passing the same userState object they gave its Async method.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' The base implementation finds the pending call by that state and aborts it; the
            ' matching completion event then reports it as cancelled.
            MyBase.CancelAsync(userState)
        End Sub
    End Class

End Namespace
