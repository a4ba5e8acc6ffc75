' Client-side members of a SOAP web service proxy that call a set of remote operations and return
' strings, doubles, an integer or DataSets, each offered as a blocking call and as an event-based
' asynchronous call. Each blocking method packs its arguments positionally into an object array,
' passes it to the base class Invoke under the operation's message name, and casts the first
' returned element to the declared type. Each asynchronous overload without a userState forwards
' Nothing to the full overload. The full overload creates a completion callback on first use,
' keeps it in a per-operation field and passes it to InvokeAsync. When a call finishes, the
' Raise…Completed callbacks wrap the base class's InvokeCompletedEventArgs in the operation's
' typed event args and raise the matching event, but only if a handler is attached.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Microsoft.Web.WebUtil.com.lansavia.www
    
    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Event UpdateSMSCreditCompleted As UpdateSMSCreditCompletedEventHandler
        
        '''<remarks/>
        Public Event getReportDateWise1Completed As getReportDateWise1CompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getReportDateWise", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getReportDateWise(ByVal CompanyID As Double, ByVal Fromdate As Double, ByVal Todate As Double) As String
            ' Invoke writes the three values into the wrapped request element in array order, so
            ' this order must match the parameter order of the signature. It blocks until the
            ' response is parsed, and it throws on a SOAP fault or a transport failure instead of
            ' returning.
            Dim results() As Object = Me.Invoke("getReportDateWise", New Object() {CompanyID, Fromdate, Todate})
            ' results holds the deserialized response values with the return value first. CType of
            ' Nothing to String yields Nothing, so a missing result reaches the caller as Nothing
            ' rather than raising.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getReportDateWiseAsync(ByVal CompanyID As Double, ByVal Fromdate As Double, ByVal Todate As Double)
            ' Passes Nothing as userState, so handlers cannot tell apart concurrent calls made
            ' through this overload by their state.
            Me.getReportDateWiseAsync(CompanyID, Fromdate, Todate, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getReportDateWiseAsync(ByVal CompanyID As Double, ByVal Fromdate As Double, ByVal Todate As Double, ByVal userState As Object)
            ' The delegate is built on the first async call and reused by every later call on this
            ' proxy instance, so repeated calls do not allocate a new callback.
            If (Me._getReportDateWiseCallback Is Nothing) Then
                Me._getReportDateWiseCallback = AddressOf Me.RaiseGetReportDateWiseCompleted
            End If
            ' InvokeAsync returns at once. When the response or an error arrives, it invokes the
            ' cached callback through the synchronization context that was current when this
            ' method ran, so a UI caller is called back on its own thread.
            Me.InvokeAsync("getReportDateWise", New Object() {CompanyID, Fromdate, Todate}, Me._getReportDateWiseCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Takes Object because InvokeAsync's callback parameter is a SendOrPostCallback; the value
        ''' passed in is the completion data of the finished call.
        ''' </summary>
        Private Sub RaiseGetReportDateWiseCompleted(ByVal arg As Object)
            ' getReportDateWiseCompletedEvent is the hidden backing field that VB generates for
            ' the event. Testing it for Nothing skips building the args when nobody listens, which
            ' also means the result or error of an unobserved call is discarded.
            If (Not (Me.getReportDateWiseCompletedEvent) Is Nothing) Then
                ' Narrows the untyped argument to the completion data InvokeAsync delivers;
                ' handing this method any other object would throw InvalidCastException here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into one typed object. On
                ' failure Error carries the exception in place of a report, and UserState returns
                ' whatever the caller passed in.
                RaiseEvent getReportDateWiseCompleted(Me, New getReportDateWiseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/newgetReportMobileNumberwise", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", RequestElementName:="newgetReportMobileNumberwise", ResponseElementName:="newgetReportMobileNumberwiseResponse", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getReportMobileNumberwise(ByVal CompanyID As Double, ByVal MobileNumber As String, ByVal Place As Short) As <System.Xml.Serialization.XmlElementAttribute("newgetReportMobileNumberwiseResult")> String
            ' The string must match the .NET method name for the base class to find this method's
            ' mapping. The attribute above sends it under a different SOAP action and request
            ' element, so renaming either side breaks the lookup.
            Dim results() As Object = Me.Invoke("getReportMobileNumberwise", New Object() {CompanyID, MobileNumber, Place})
            ' The value comes from the element named in the return attribute rather than from a
            ' name derived from the method.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getReportMobileNumberwiseAsync(ByVal CompanyID As Double, ByVal MobileNumber As String, ByVal Place As Short)
            ' Forwards the three-value form, with Place kept as a Short, and no userState.
            Me.getReportMobileNumberwiseAsync(CompanyID, MobileNumber, Place, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getReportMobileNumberwiseAsync(ByVal CompanyID As Double, ByVal MobileNumber As String, ByVal Place As Short, ByVal userState As Object)
            ' Created once and cached, like the other operations' callbacks, so every pending
            ' getReportMobileNumberwise call shares one delegate.
            If (Me._getReportMobileNumberwiseCallback Is Nothing) Then
                Me._getReportMobileNumberwiseCallback = AddressOf Me.RaiseGetReportMobileNumberwiseCompleted
            End If
            ' Uses the same operation string as the blocking call, so both forms share one wire
            ' mapping and one argument order.
            Me.InvokeAsync("getReportMobileNumberwise", New Object() {CompanyID, MobileNumber, Place}, Me._getReportMobileNumberwiseCallback, userState)
        End Sub
        
        Private Sub RaiseGetReportMobileNumberwiseCompleted(ByVal arg As Object)
            ' No handler means no event args are built and the outcome of this call is lost.
            If (Not (Me.getReportMobileNumberwiseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args let a handler read the report from the completed call while Error
                ' and Cancelled report failure or cancellation.
                RaiseEvent getReportMobileNumberwiseCompleted(Me, New getReportMobileNumberwiseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.WebMethodAttribute(MessageName:="getReportMobileNumberwise1"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/oldgetReportMobileNumberwise", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", RequestElementName:="oldgetReportMobileNumberwise", ResponseElementName:="oldgetReportMobileNumberwiseResponse", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getReportMobileNumberwise(ByVal CompanyID As Double, ByVal MobileNumber As String) As <System.Xml.Serialization.XmlElementAttribute("oldgetReportMobileNumberwiseResult")> String
            ' Both getReportMobileNumberwise overloads share one .NET name, so this two-argument
            ' form is told apart by the MessageName getReportMobileNumberwise1 from its WebMethod
            ' attribute. Invoke must be given that message name, not the shared method name.
            Dim results() As Object = Me.Invoke("getReportMobileNumberwise1", New Object() {CompanyID, MobileNumber})
            ' The value comes from the oldgetReportMobileNumberwiseResult element named in the
            ' return attribute.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getReportMobileNumberwise1Async(ByVal CompanyID As Double, ByVal MobileNumber As String)
            ' Named with the 1 suffix of the message name so it pairs with the two-argument
            ' blocking overload rather than the three-argument one.
            Me.getReportMobileNumberwise1Async(CompanyID, MobileNumber, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getReportMobileNumberwise1Async(ByVal CompanyID As Double, ByVal MobileNumber As String, ByVal userState As Object)
            ' Has its own cached callback, separate from the three-argument form, so completions
            ' raise getReportMobileNumberwise1Completed and not the other event.
            If (Me._getReportMobileNumberwise1Callback Is Nothing) Then
                Me._getReportMobileNumberwise1Callback = AddressOf Me.RaiseGetReportMobileNumberwise1Completed
            End If
            ' Dispatches under the message name, the same as the blocking two-argument call. Only
            ' CompanyID and MobileNumber are sent, with no Place element.
            Me.InvokeAsync("getReportMobileNumberwise1", New Object() {CompanyID, MobileNumber}, Me._getReportMobileNumberwise1Callback, userState)
        End Sub
        
        Private Sub RaiseGetReportMobileNumberwise1Completed(ByVal arg As Object)
            ' Raises nothing when no handler is attached to getReportMobileNumberwise1Completed.
            If (Not (Me.getReportMobileNumberwise1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the outcome in getReportMobileNumberwise1CompletedEventArgs so handlers of
                ' this message name receive their own args type.
                RaiseEvent getReportMobileNumberwise1Completed(Me, New getReportMobileNumberwise1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/newgetReportTextwise", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", RequestElementName:="newgetReportTextwise", ResponseElementName:="newgetReportTextwiseResponse", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getReportTextwise(ByVal CompanyID As Double, ByVal Text As String, ByVal Place As Short) As <System.Xml.Serialization.XmlElementAttribute("newgetReportTextwiseResult")> String
            ' Text travels as an XML string element; the serializer escapes characters such as <
            ' and &, so callers pass raw text. Array order CompanyID, Text, Place must match the
            ' signature.
            Dim results() As Object = Me.Invoke("getReportTextwise", New Object() {CompanyID, Text, Place})
            ' Cast of the first response value; a fault never reaches here because Invoke throws
            ' first.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getReportTextwiseAsync(ByVal CompanyID As Double, ByVal Text As String, ByVal Place As Short)
            ' Three-value overload without userState; forwards Nothing as the state.
            Me.getReportTextwiseAsync(CompanyID, Text, Place, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getReportTextwiseAsync(ByVal CompanyID As Double, ByVal Text As String, ByVal Place As Short, ByVal userState As Object)
            ' Built on first use so later getReportTextwise calls reuse the same delegate.
            If (Me._getReportTextwiseCallback Is Nothing) Then
                Me._getReportTextwiseCallback = AddressOf Me.RaiseGetReportTextwiseCompleted
            End If
            ' Shares the operation string of the blocking three-argument call, and with it the
            ' SOAP action and element mapping.
            Me.InvokeAsync("getReportTextwise", New Object() {CompanyID, Text, Place}, Me._getReportTextwiseCallback, userState)
        End Sub
        
        Private Sub RaiseGetReportTextwiseCompleted(ByVal arg As Object)
            ' Skips building args when no handler is attached, silently dropping the outcome.
            If (Not (Me.getReportTextwiseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies all four completion values so a handler can check Error and Cancelled
                ' before reading the text.
                RaiseEvent getReportTextwiseCompleted(Me, New getReportTextwiseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.WebMethodAttribute(MessageName:="getReportTextwise1"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/oldgetReportTextwise", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", RequestElementName:="oldgetReportTextwise", ResponseElementName:="oldgetReportTextwiseResponse", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getReportTextwise(ByVal CompanyID As Double, ByVal Text As String) As <System.Xml.Serialization.XmlElementAttribute("oldgetReportTextwiseResult")> String
            ' As with the mobile-number report, the two-argument overload shares its .NET name
            ' with the three-argument one and is located by the MessageName getReportTextwise1
            ' from its WebMethod attribute.
            Dim results() As Object = Me.Invoke("getReportTextwise1", New Object() {CompanyID, Text})
            ' The value comes from the oldgetReportTextwiseResult element named in the return
            ' attribute.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getReportTextwise1Async(ByVal CompanyID As Double, ByVal Text As String)
            ' Suffix 1 ties this async form to the two-argument message rather than to the
            ' three-argument getReportTextwiseAsync.
            Me.getReportTextwise1Async(CompanyID, Text, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getReportTextwise1Async(ByVal CompanyID As Double, ByVal Text As String, ByVal userState As Object)
            ' A separate cached callback, so completions of this message raise
            ' getReportTextwise1Completed only.
            If (Me._getReportTextwise1Callback Is Nothing) Then
                Me._getReportTextwise1Callback = AddressOf Me.RaiseGetReportTextwise1Completed
            End If
            ' Sends only CompanyID and Text under the getReportTextwise1 message name.
            Me.InvokeAsync("getReportTextwise1", New Object() {CompanyID, Text}, Me._getReportTextwise1Callback, userState)
        End Sub
        
        Private Sub RaiseGetReportTextwise1Completed(ByVal arg As Object)
            ' Does nothing when no handler listens for getReportTextwise1Completed.
            If (Not (Me.getReportTextwise1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds getReportTextwise1CompletedEventArgs from the base completion data for
                ' handlers of this message.
                RaiseEvent getReportTextwise1Completed(Me, New getReportTextwise1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/newgetReportNamewise", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", RequestElementName:="newgetReportNamewise", ResponseElementName:="newgetReportNamewiseResponse", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getReportNameWise(ByVal CompanyID As Double, ByVal Name As String, ByVal Place As Short) As <System.Xml.Serialization.XmlElementAttribute("newgetReportNamewiseResult")> String
            ' The operation string is getReportNameWise with a capital W, matching the .NET name
            ' rather than the lower-case w of the wire element newgetReportNamewise; the lookup
            ' uses the .NET name.
            Dim results() As Object = Me.Invoke("getReportNameWise", New Object() {CompanyID, Name, Place})
            ' The value comes from the newgetReportNamewiseResult element declared on the return
            ' value.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getReportNameWiseAsync(ByVal CompanyID As Double, ByVal Name As String, ByVal Place As Short)
            ' Three-value overload that forwards Nothing as userState.
            Me.getReportNameWiseAsync(CompanyID, Name, Place, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getReportNameWiseAsync(ByVal CompanyID As Double, ByVal Name As String, ByVal Place As Short, ByVal userState As Object)
            ' Creates the getReportNameWise callback once per proxy and reuses it afterwards.
            If (Me._getReportNameWiseCallback Is Nothing) Then
                Me._getReportNameWiseCallback = AddressOf Me.RaiseGetReportNameWiseCompleted
            End If
            ' Same operation string and argument order as the blocking three-argument call.
            Me.InvokeAsync("getReportNameWise", New Object() {CompanyID, Name, Place}, Me._getReportNameWiseCallback, userState)
        End Sub
        
        Private Sub RaiseGetReportNameWiseCompleted(ByVal arg As Object)
            ' No subscriber means no event args and no notice of success or failure.
            If (Not (Me.getReportNameWiseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands the typed args to handlers with the caller's userState echoed back.
                RaiseEvent getReportNameWiseCompleted(Me, New getReportNameWiseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/oldgetReportNamewise", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", RequestElementName:="oldgetReportNamewise", ResponseElementName:="oldgetReportNamewiseResponse", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.WebMethodAttribute(MessageName:="getReportNameWise1")>  _
        Public Function getReportNameWise(ByVal CompanyID As Double, ByVal Name As String) As <System.Xml.Serialization.XmlElementAttribute("oldgetReportNamewiseResult")> String
            ' Here the WebMethod attribute comes after the SoapDocumentMethod attribute; attribute
            ' order has no effect, and Invoke still needs the MessageName getReportNameWise1 to
            ' reach the two-argument mapping.
            Dim results() As Object = Me.Invoke("getReportNameWise1", New Object() {CompanyID, Name})
            ' The value comes from the oldgetReportNamewiseResult element named in the return
            ' attribute.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getReportNameWise1Async(ByVal CompanyID As Double, ByVal Name As String)
            ' Suffix 1 pairs this async form with the two-argument message getReportNameWise1.
            Me.getReportNameWise1Async(CompanyID, Name, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getReportNameWise1Async(ByVal CompanyID As Double, ByVal Name As String, ByVal userState As Object)
            ' Kept separate from the three-argument callback so each message raises its own event.
            If (Me._getReportNameWise1Callback Is Nothing) Then
                Me._getReportNameWise1Callback = AddressOf Me.RaiseGetReportNameWise1Completed
            End If
            ' Sends CompanyID and Name only, under the message name rather than the shared method
            ' name.
            Me.InvokeAsync("getReportNameWise1", New Object() {CompanyID, Name}, Me._getReportNameWise1Callback, userState)
        End Sub
        
        Private Sub RaiseGetReportNameWise1Completed(ByVal arg As Object)
            ' Skips raising when getReportNameWise1Completed has no handler.
            If (Not (Me.getReportNameWise1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion in getReportNameWise1CompletedEventArgs for handlers of
                ' this message.
                RaiseEvent getReportNameWise1Completed(Me, New getReportNameWise1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsValidUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsValidUser(ByVal CompanyID As Short, ByVal AdminUserName As String, ByVal AdminPassword As String) As Double
            ' CompanyID is a Short here, unlike the Double the report calls take, so it must lie
            ' between -32768 and 32767. For example, 40000 cannot be passed without a narrowing
            ' conversion that fails at run time.
            Dim results() As Object = Me.Invoke("IsValidUser", New Object() {CompanyID, AdminUserName, AdminPassword})
            ' The response is unboxed to a Double, so callers receive a number and not a Boolean
            ' and must read its meaning from the returned value.
            Return CType(results(0),Double)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IsValidUserAsync(ByVal CompanyID As Short, ByVal AdminUserName As String, ByVal AdminPassword As String)
            ' Forwards the three credentials with Nothing as userState.
            Me.IsValidUserAsync(CompanyID, AdminUserName, AdminPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IsValidUserAsync(ByVal CompanyID As Short, ByVal AdminUserName As String, ByVal AdminPassword As String, ByVal userState As Object)
            ' Cached on first use; later IsValidUser async calls share this delegate.
            If (Me._isValidUserCallback Is Nothing) Then
                Me._isValidUserCallback = AddressOf Me.RaiseIsValidUserCompleted
            End If
            ' Argument order CompanyID, AdminUserName, AdminPassword must match the blocking call
            ' and the signature.
            Me.InvokeAsync("IsValidUser", New Object() {CompanyID, AdminUserName, AdminPassword}, Me._isValidUserCallback, userState)
        End Sub
        
        Private Sub RaiseIsValidUserCompleted(ByVal arg As Object)
            ' When no handler is attached, the check's result is never delivered.
            If (Not (Me.IsValidUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the numeric result together with any Error, Cancelled flag and
                ' the caller's userState.
                RaiseEvent IsValidUserCompleted(Me, New IsValidUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsValidUserDVAT", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsValidUserDVAT(ByVal CompanyID As Short, ByVal AdminUserName As String, ByVal AdminPassword As String) As Double
            ' Same argument types and order as IsValidUser, and only the operation string differs,
            ' so a wrong string here would compile and silently call the other operation.
            Dim results() As Object = Me.Invoke("IsValidUserDVAT", New Object() {CompanyID, AdminUserName, AdminPassword})
            ' Unboxes the Double returned by this operation.
            Return CType(results(0),Double)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IsValidUserDVATAsync(ByVal CompanyID As Short, ByVal AdminUserName As String, ByVal AdminPassword As String)
            ' Forwards the credentials with no userState.
            Me.IsValidUserDVATAsync(CompanyID, AdminUserName, AdminPassword, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IsValidUserDVATAsync(ByVal CompanyID As Short, ByVal AdminUserName As String, ByVal AdminPassword As String, ByVal userState As Object)
            ' Holds its own callback, separate from IsValidUser, so each operation raises its own
            ' completion event.
            If (Me._isValidUserDVATCallback Is Nothing) Then
                Me._isValidUserDVATCallback = AddressOf Me.RaiseIsValidUserDVATCompleted
            End If
            ' Dispatched under IsValidUserDVAT; the array mirrors the blocking call.
            Me.InvokeAsync("IsValidUserDVAT", New Object() {CompanyID, AdminUserName, AdminPassword}, Me._isValidUserDVATCallback, userState)
        End Sub
        
        Private Sub RaiseIsValidUserDVATCompleted(ByVal arg As Object)
            ' Raises nothing when IsValidUserDVATCompleted has no handler.
            If (Not (Me.IsValidUserDVATCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion data in IsValidUserDVATCompletedEventArgs.
                RaiseEvent IsValidUserDVATCompleted(Me, New IsValidUserDVATCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/NewIsValidUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function NewIsValidUser(ByVal CompanyID As Short, ByVal AdminUserName As String, ByVal AdminPassword As String, ByVal Place As Short) As Double
            ' Adds Place as a fourth Short after the credentials; the array must keep it last to
            ' line up with the signature.
            Dim results() As Object = Me.Invoke("NewIsValidUser", New Object() {CompanyID, AdminUserName, AdminPassword, Place})
            ' Unboxes the Double result, as the other two login-style calls do.
            Return CType(results(0),Double)
        End Function
        
        '''<remarks/>
        Public Overloads Sub NewIsValidUserAsync(ByVal CompanyID As Short, ByVal AdminUserName As String, ByVal AdminPassword As String, ByVal Place As Short)
            ' Forwards all four values plus Nothing as userState.
            Me.NewIsValidUserAsync(CompanyID, AdminUserName, AdminPassword, Place, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub NewIsValidUserAsync(ByVal CompanyID As Short, ByVal AdminUserName As String, ByVal AdminPassword As String, ByVal Place As Short, ByVal userState As Object)
            ' Built once and reused for every later NewIsValidUser async call.
            If (Me._newIsValidUserCallback Is Nothing) Then
                Me._newIsValidUserCallback = AddressOf Me.RaiseNewIsValidUserCompleted
            End If
            ' Four-element array in the same order as the blocking call.
            Me.InvokeAsync("NewIsValidUser", New Object() {CompanyID, AdminUserName, AdminPassword, Place}, Me._newIsValidUserCallback, userState)
        End Sub
        
        Private Sub RaiseNewIsValidUserCompleted(ByVal arg As Object)
            ' Skips building args when nobody subscribes to NewIsValidUserCompleted.
            If (Not (Me.NewIsValidUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Hands handlers the result, the error if any, the cancellation flag and the
                ' caller's state.
                RaiseEvent NewIsValidUserCompleted(Me, New NewIsValidUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getEventCalander", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getEventCalander() As System.Data.DataSet
            ' New Object(-1) {} has an upper bound of -1 and so a length of 0; the request element
            ' carries no parameters.
            Dim results() As Object = Me.Invoke("getEventCalander", New Object(-1) {})
            ' The first response value is deserialized as a DataSet, with its tables rebuilt from
            ' the response XML.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getEventCalanderAsync()
            ' Parameterless call that forwards only a Nothing userState.
            Me.getEventCalanderAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getEventCalanderAsync(ByVal userState As Object)
            ' Cached on first use for all later getEventCalander async calls.
            If (Me._getEventCalanderCallback Is Nothing) Then
                Me._getEventCalanderCallback = AddressOf Me.RaiseGetEventCalanderCompleted
            End If
            ' Also sends an empty argument array, matching the parameterless signature.
            Me.InvokeAsync("getEventCalander", New Object(-1) {}, Me._getEventCalanderCallback, userState)
        End Sub
        
        Private Sub RaiseGetEventCalanderCompleted(ByVal arg As Object)
            ' Does nothing when no handler listens for getEventCalanderCompleted.
            If (Not (Me.getEventCalanderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args carry the DataSet result along with the completion status.
                RaiseEvent getEventCalanderCompleted(Me, New getEventCalanderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getEventMaster", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getEventMaster() As System.Data.DataSet
            ' Empty argument array: the operation takes no parameters, just like getEventCalander.
            Dim results() As Object = Me.Invoke("getEventMaster", New Object(-1) {})
            ' Casts the first response value to a DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getEventMasterAsync()
            ' Forwards Nothing as userState to the full overload.
            Me.getEventMasterAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getEventMasterAsync(ByVal userState As Object)
            ' Created once per proxy and reused afterwards.
            If (Me._getEventMasterCallback Is Nothing) Then
                Me._getEventMasterCallback = AddressOf Me.RaiseGetEventMasterCompleted
            End If
            ' Sends no arguments under the getEventMaster operation.
            Me.InvokeAsync("getEventMaster", New Object(-1) {}, Me._getEventMasterCallback, userState)
        End Sub
        
        Private Sub RaiseGetEventMasterCompleted(ByVal arg As Object)
            ' When no handler is attached, the fetched DataSet is discarded.
            If (Not (Me.getEventMasterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion data in getEventMasterCompletedEventArgs.
                RaiseEvent getEventMasterCompleted(Me, New getEventMasterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ActivateSMSServiceDealer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function ActivateSMSServiceDealer(ByVal ContactName As String, ByVal CompanyName As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PinCode As String, ByVal Ph1 As String, ByVal Ph2 As String, ByVal Mobile As String, ByVal Email As String, ByVal ProductFrom As String, ByVal CDKey1 As String, ByVal CDKey2 As String, ByVal CDKey3 As String) As Integer
            ' All fourteen parameters are Strings, so transposing two entries in this array would
            ' still compile but send each value under the wrong element. The SoapHeader attribute
            ' also makes Invoke write the AuthHeaderValue member into the request's SOAP header.
            Dim results() As Object = Me.Invoke("ActivateSMSServiceDealer", New Object() {ContactName, CompanyName, Address, City, State, PinCode, Ph1, Ph2, Mobile, Email, ProductFrom, CDKey1, CDKey2, CDKey3})
            ' Unboxes the first response value as an Integer.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ActivateSMSServiceDealerAsync(ByVal ContactName As String, ByVal CompanyName As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PinCode As String, ByVal Ph1 As String, ByVal Ph2 As String, ByVal Mobile As String, ByVal Email As String, ByVal ProductFrom As String, ByVal CDKey1 As String, ByVal CDKey2 As String, ByVal CDKey3 As String)
            ' Forwards all fourteen values in signature order, followed by Nothing as userState.
            Me.ActivateSMSServiceDealerAsync(ContactName, CompanyName, Address, City, State, PinCode, Ph1, Ph2, Mobile, Email, ProductFrom, CDKey1, CDKey2, CDKey3, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ActivateSMSServiceDealerAsync(ByVal ContactName As String, ByVal CompanyName As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PinCode As String, ByVal Ph1 As String, ByVal Ph2 As String, ByVal Mobile As String, ByVal Email As String, ByVal ProductFrom As String, ByVal CDKey1 As String, ByVal CDKey2 As String, ByVal CDKey3 As String, ByVal userState As Object)
            ' The field and callback use Sms casing while the operation string keeps SMS; only the
            ' operation string travels on the wire.
            If (Me._activateSmsServiceDealerCallback Is Nothing) Then
                Me._activateSmsServiceDealerCallback = AddressOf Me.RaiseActivateSmsServiceDealerCompleted
            End If
            ' Same fourteen-element order as the blocking call; the SOAP header is attached for
            ' async calls as well because the attribute is on the operation.
            Me.InvokeAsync("ActivateSMSServiceDealer", New Object() {ContactName, CompanyName, Address, City, State, PinCode, Ph1, Ph2, Mobile, Email, ProductFrom, CDKey1, CDKey2, CDKey3}, Me._activateSmsServiceDealerCallback, userState)
        End Sub
        
        Private Sub RaiseActivateSmsServiceDealerCompleted(ByVal arg As Object)
            ' Raises nothing when ActivateSMSServiceDealerCompleted has no handler.
            If (Not (Me.ActivateSMSServiceDealerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the Integer result with the error, cancellation flag and
                ' userState.
                RaiseEvent ActivateSMSServiceDealerCompleted(Me, New ActivateSMSServiceDealerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/test11", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function test11() As String
            ' Empty argument array, but the SoapHeader attribute still makes Invoke send the
            ' AuthHeaderValue member as a header.
            Dim results() As Object = Me.Invoke("test11", New Object(-1) {})
            ' Casts the first response value to a String.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub test11Async()
            ' Forwards Nothing as userState.
            Me.test11Async(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub test11Async(ByVal userState As Object)
            ' OnTest11Completed is cached as the callback in the same way as the Raise methods of
            ' the other operations.
            If (Me._test11Callback Is Nothing) Then
                Me._test11Callback = AddressOf Me.OnTest11Completed
            End If
            ' Sends no arguments under the test11 operation and returns at once.
            Me.InvokeAsync("test11", New Object(-1) {}, Me._test11Callback, userState)
        End Sub
        
    End Class
    
End Namespace
