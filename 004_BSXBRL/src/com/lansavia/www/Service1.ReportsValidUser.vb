' Forms the client side of a SOAP web service, turning each local call into a document/literal
' request and each reply into a typed value. Each operation comes as a blocking function that goes
' through Invoke, a pair of Async overloads that go through InvokeAsync, and a private method that
' the framework calls back when the reply arrives. That callback wraps the framework's
' InvokeCompletedEventArgs in a typed args object and raises the matching Completed event. Each
' async operation stores its callback delegate in its own field, created on first use, so one
' proxy builds it once. Functions sharing a .NET name are told apart by a MessageName, and the
' string given to Invoke or InvokeAsync must match that name exactly.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.lansavia.www

    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Takes a single Object so it fits the SendOrPostCallback shape that InvokeAsync expects;
        ''' the value it receives is the framework's InvokeCompletedEventArgs for the finished
        ''' request.
        ''' </summary>
        Private Sub RaiseUpdateSMSCreditCompleted(ByVal e As Object)
            ' UpdateSMSCreditCompletedEvent is the hidden backing field VB creates for the
            ' UpdateSMSCreditCompleted event. It is Nothing while no handler is attached, and in
            ' that case the reply is dropped without casting or allocating an args object.
            If (Not (Me.UpdateSMSCreditCompletedEvent) Is Nothing) Then
                ' The cast holds because InvokeAsync passes its callback an
                ' InvokeCompletedEventArgs; Results carries the deserialized return values and
                ' should only be read when Error is Nothing and Cancelled is False.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are copied across unchanged, so a handler can
                ' check for failure or cancellation before using the result and can match this
                ' reply to the call that started it.
                RaiseEvent UpdateSMSCreditCompleted(Me, New UpdateSMSCreditCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The server sees the action and wrapper element newgetReportDateWise even though the .NET
        ''' name has no prefix, and the result is read from the newgetReportDateWiseResult element
        ''' named on the return type; Wrapped style puts all four parameters inside that one request
        ''' element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/newgetReportDateWise", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, ResponseElementName:="newgetReportDateWiseResponse", RequestElementName:="newgetReportDateWise", Use:=System.Web.Services.Description.SoapBindingUse.Literal)> _
        Public Function getReportDateWise(ByVal CompanyID As Double, ByVal Fromdate As Double, ByVal Todate As Double, ByVal Place As Short) As <System.Xml.Serialization.XmlElementAttribute("newgetReportDateWiseResult")> String
            ' Invoke finds this method by the name getReportDateWise, reads its SOAP attributes
            ' and matches the array to the parameters by position, so the order CompanyID,
            ' Fromdate, Todate, Place must follow the parameter list. The call blocks until the
            ' reply arrives, and a SOAP fault surfaces as a SoapException.
            Dim results() As Object = Me.Invoke("getReportDateWise", New Object() {CompanyID, Fromdate, Todate, Place})
            ' Invoke returns the output values in an array whose first slot is the function
            ' result; CType of Nothing to String yields Nothing, so an absent result reaches the
            ' caller as Nothing rather than as an empty string.
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Starts the same request with userState Nothing, so handlers cannot use UserState to tell
        ''' this completion apart from other calls on the same proxy.
        ''' </summary>
        Public Overloads Sub getReportDateWiseAsync(ByVal CompanyID As Double, ByVal Fromdate As Double, ByVal Todate As Double, ByVal Place As Short)
            Me.getReportDateWiseAsync(CompanyID, Fromdate, Todate, Place, Nothing)
        End Sub

        ''' <summary>
        ''' Returns at once; the reply comes back later through the getReportDateWiseCompleted event
        ''' instead of as a return value.
        ''' </summary>
        Public Overloads Sub getReportDateWiseAsync(ByVal CompanyID As Double, ByVal Fromdate As Double, ByVal Todate As Double, ByVal Place As Short, ByVal userState As Object)
            ' The delegate is built on first use and kept in _completedCallback006, so repeated
            ' calls on one proxy reuse one delegate instead of allocating a new one each time.
            If (Me._completedCallback006 Is Nothing) Then
                Me._completedCallback006 = AddressOf Me.RaiseGetReportDateWiseCompleted
            End If
            ' Uses the same operation name and argument order as the blocking function.
            ' InvokeAsync posts the callback to the synchronization context current at this call,
            ' so in a UI program the Completed handler runs on the UI thread; userState rides
            ' along and comes back as UserState.
            Me.InvokeAsync("getReportDateWise", New Object() {CompanyID, Fromdate, Todate, Place}, Me._completedCallback006, userState)
        End Sub

        Private Sub RaiseGetReportDateWiseCompleted(ByVal e As Object)
            ' Same guard as in RaiseUpdateSMSCreditCompleted: with no handler attached nothing is
            ' built or raised.
            If (Not (Me.getReportDateWiseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args object is what gives handlers a String result in place of the raw
                ' Results array.
                RaiseEvent getReportDateWiseCompleted(Me, New getReportDateWiseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The WebMethodAttribute gives this three-parameter overload the message name
        ''' getReportDateWise1, which is what lets it share the .NET name with the four-parameter
        ''' version. On the wire it uses the action and element getReportDateWise, while the
        ''' four-parameter overload uses newgetReportDateWise.
        ''' </summary>
        <System.Web.Services.WebMethodAttribute(MessageName:="getReportDateWise1"), _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getReportDateWise", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, ResponseElementName:="getReportDateWiseResponse", RequestElementName:="getReportDateWise", Use:=System.Web.Services.Description.SoapBindingUse.Literal)> _
        Public Function getReportDateWise(ByVal CompanyID As Double, ByVal Fromdate As Double, ByVal Todate As Double) As <System.Xml.Serialization.XmlElementAttribute("getReportDateWiseResult")> String
            ' Must pass getReportDateWise1, not getReportDateWise: Invoke resolves the method by
            ' message name, and the plain name belongs to the overload with Place, whose four
            ' parameters would not match this three-element array.
            Dim results() As Object = Me.Invoke("getReportDateWise1", New Object() {CompanyID, Fromdate, Todate})
            ' Result is read from the getReportDateWiseResult element named on the return type and
            ' cast as in the four-parameter version.
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' The 1 in the name keeps these overloads apart from getReportDateWiseAsync, whose
        ''' four-argument form takes Place where this one takes userState.
        ''' </summary>
        Public Overloads Sub getReportDateWise1Async(ByVal CompanyID As Double, ByVal Fromdate As Double, ByVal Todate As Double)
            Me.getReportDateWise1Async(CompanyID, Fromdate, Todate, Nothing)
        End Sub

        Public Overloads Sub getReportDateWise1Async(ByVal CompanyID As Double, ByVal Fromdate As Double, ByVal Todate As Double, ByVal userState As Object)
            ' Has its own field, _completedCallback007, so completions of the two date operations
            ' go to different events and handlers of one never see replies of the other.
            If (Me._completedCallback007 Is Nothing) Then
                Me._completedCallback007 = AddressOf Me.RaiseGetReportDateWise1Completed
            End If
            ' The operation name getReportDateWise1 matches the message name on the
            ' three-parameter function, so both the blocking and async paths send the same
            ' request.
            Me.InvokeAsync("getReportDateWise1", New Object() {CompanyID, Fromdate, Todate}, Me._completedCallback007, userState)
        End Sub

        Private Sub RaiseGetReportDateWise1Completed(ByVal e As Object)
            ' Raises getReportDateWise1Completed only when a handler is attached.
            If (Not (Me.getReportDateWise1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getReportDateWise1Completed(Me, New getReportDateWise1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Wire names carry the new prefix while the .NET name does not. MobileNumber travels as a
        ''' string element, so its characters, leading zeros included, reach the server as given.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/newgetReportMobileNumberwise", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, ResponseElementName:="newgetReportMobileNumberwiseResponse", RequestElementName:="newgetReportMobileNumberwise", Use:=System.Web.Services.Description.SoapBindingUse.Literal)> _
        Public Function getReportMobileNumberwise(ByVal CompanyID As Double, ByVal MobileNumber As String, ByVal Place As Short) As <System.Xml.Serialization.XmlElementAttribute("newgetReportMobileNumberwiseResult")> String
            ' Arguments go in the order CompanyID, MobileNumber, Place; no check is made on
            ' MobileNumber before the call, so Nothing is handed on to the serializer as is.
            Dim results() As Object = Me.Invoke("getReportMobileNumberwise", New Object() {CompanyID, MobileNumber, Place})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub getReportMobileNumberwiseAsync(ByVal CompanyID As Double, ByVal MobileNumber As String, ByVal Place As Short)
            Me.getReportMobileNumberwiseAsync(CompanyID, MobileNumber, Place, Nothing)
        End Sub

        Public Overloads Sub getReportMobileNumberwiseAsync(ByVal CompanyID As Double, ByVal MobileNumber As String, ByVal Place As Short, ByVal userState As Object)
            ' The delegate in _completedCallback008 is created once per proxy and reused by later
            ' calls.
            If (Me._completedCallback008 Is Nothing) Then
                Me._completedCallback008 = AddressOf Me.RaiseGetReportMobileNumberwiseCompleted
            End If
            ' Same name and argument order as the blocking function; the reply is routed to
            ' RaiseGetReportMobileNumberwiseCompleted.
            Me.InvokeAsync("getReportMobileNumberwise", New Object() {CompanyID, MobileNumber, Place}, Me._completedCallback008, userState)
        End Sub

        Private Sub RaiseGetReportMobileNumberwiseCompleted(ByVal e As Object)
            If (Not (Me.getReportMobileNumberwiseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getReportMobileNumberwiseCompleted(Me, New getReportMobileNumberwiseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The order of the two attributes is reversed compared with the date overload but has no
        ''' effect; MessageName getReportMobileNumberwise1 separates this overload from the
        ''' three-parameter one, and its wire names use the old prefix.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/oldgetReportMobileNumberwise", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, ResponseElementName:="oldgetReportMobileNumberwiseResponse", RequestElementName:="oldgetReportMobileNumberwise", Use:=System.Web.Services.Description.SoapBindingUse.Literal), _
         System.Web.Services.WebMethodAttribute(MessageName:="getReportMobileNumberwise1")> _
        Public Function getReportMobileNumberwise(ByVal CompanyID As Double, ByVal MobileNumber As String) As <System.Xml.Serialization.XmlElementAttribute("oldgetReportMobileNumberwiseResult")> String
            ' Passes the message name getReportMobileNumberwise1 so Invoke picks this
            ' two-parameter method and its old-prefixed wire names.
            Dim results() As Object = Me.Invoke("getReportMobileNumberwise1", New Object() {CompanyID, MobileNumber})
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' The 1 suffix keeps these async overloads apart from getReportMobileNumberwiseAsync,
        ''' which takes Place.
        ''' </summary>
        Public Overloads Sub getReportMobileNumberwise1Async(ByVal CompanyID As Double, ByVal MobileNumber As String)
            Me.getReportMobileNumberwise1Async(CompanyID, MobileNumber, Nothing)
        End Sub

        Public Overloads Sub getReportMobileNumberwise1Async(ByVal CompanyID As Double, ByVal MobileNumber As String, ByVal userState As Object)
            ' _completedCallback009 is kept separate from _completedCallback008 so each
            ' mobile-number operation raises its own event.
            If (Me._completedCallback009 Is Nothing) Then
                Me._completedCallback009 = AddressOf Me.RaiseGetReportMobileNumberwise1Completed
            End If
            Me.InvokeAsync("getReportMobileNumberwise1", New Object() {CompanyID, MobileNumber}, Me._completedCallback009, userState)
        End Sub

        Private Sub RaiseGetReportMobileNumberwise1Completed(ByVal e As Object)
            ' Drops the reply when no handler is attached to getReportMobileNumberwise1Completed.
            If (Not (Me.getReportMobileNumberwise1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getReportMobileNumberwise1Completed(Me, New getReportMobileNumberwise1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The server sees newgetReportTextwise and returns the string in
        ''' newgetReportTextwiseResult.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/newgetReportTextwise", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, ResponseElementName:="newgetReportTextwiseResponse", RequestElementName:="newgetReportTextwise", Use:=System.Web.Services.Description.SoapBindingUse.Literal)> _
        Public Function getReportTextwise(ByVal CompanyID As Double, ByVal Text As String, ByVal Place As Short) As <System.Xml.Serialization.XmlElementAttribute("newgetReportTextwiseResult")> String
            ' Text is sent as a string element, so the XML serializer escapes characters such as <
            ' and & and the caller need not encode them first.
            Dim results() As Object = Me.Invoke("getReportTextwise", New Object() {CompanyID, Text, Place})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub getReportTextwiseAsync(ByVal CompanyID As Double, ByVal Text As String, ByVal Place As Short)
            Me.getReportTextwiseAsync(CompanyID, Text, Place, Nothing)
        End Sub

        Public Overloads Sub getReportTextwiseAsync(ByVal CompanyID As Double, ByVal Text As String, ByVal Place As Short, ByVal userState As Object)
            ' The delegate is cached in _completedCallback010 after the first call.
            If (Me._completedCallback010 Is Nothing) Then
                Me._completedCallback010 = AddressOf Me.RaiseGetReportTextwiseCompleted
            End If
            ' The reply is routed to RaiseGetReportTextwiseCompleted on the caller's
            ' synchronization context.
            Me.InvokeAsync("getReportTextwise", New Object() {CompanyID, Text, Place}, Me._completedCallback010, userState)
        End Sub

        Private Sub RaiseGetReportTextwiseCompleted(ByVal e As Object)
            If (Not (Me.getReportTextwiseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getReportTextwiseCompleted(Me, New getReportTextwiseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' MessageName getReportTextwise1 lets this two-parameter overload share the .NET name, and
        ''' its wire names use the old prefix.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/oldgetReportTextwise", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, ResponseElementName:="oldgetReportTextwiseResponse", RequestElementName:="oldgetReportTextwise", Use:=System.Web.Services.Description.SoapBindingUse.Literal), _
         System.Web.Services.WebMethodAttribute(MessageName:="getReportTextwise1")> _
        Public Function getReportTextwise(ByVal CompanyID As Double, ByVal Text As String) As <System.Xml.Serialization.XmlElementAttribute("oldgetReportTextwiseResult")> String
            ' Invoke needs the message name getReportTextwise1 here; the plain name would select
            ' the three-parameter overload.
            Dim results() As Object = Me.Invoke("getReportTextwise1", New Object() {CompanyID, Text})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub getReportTextwise1Async(ByVal CompanyID As Double, ByVal Text As String)
            Me.getReportTextwise1Async(CompanyID, Text, Nothing)
        End Sub

        Public Overloads Sub getReportTextwise1Async(ByVal CompanyID As Double, ByVal Text As String, ByVal userState As Object)
            ' _completedCallback011 keeps this operation's completions apart from those of
            ' getReportTextwise.
            If (Me._completedCallback011 Is Nothing) Then
                Me._completedCallback011 = AddressOf Me.RaiseGetReportTextwise1Completed
            End If
            Me.InvokeAsync("getReportTextwise1", New Object() {CompanyID, Text}, Me._completedCallback011, userState)
        End Sub

        Private Sub RaiseGetReportTextwise1Completed(ByVal e As Object)
            ' Raises getReportTextwise1Completed only when a handler is attached.
            If (Not (Me.getReportTextwise1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getReportTextwise1Completed(Me, New getReportTextwise1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The .NET name is getReportNameWise with a capital W while the wire names use Namewise;
        ''' Invoke looks the method up by its .NET name, so the string on the next line must keep
        ''' the capital W.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/newgetReportNamewise", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, ResponseElementName:="newgetReportNamewiseResponse", RequestElementName:="newgetReportNamewise", Use:=System.Web.Services.Description.SoapBindingUse.Literal)> _
        Public Function getReportNameWise(ByVal CompanyID As Double, ByVal Name As String, ByVal Place As Short) As <System.Xml.Serialization.XmlElementAttribute("newgetReportNamewiseResult")> String
            ' Arguments go in the order CompanyID, Name, Place.
            Dim results() As Object = Me.Invoke("getReportNameWise", New Object() {CompanyID, Name, Place})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub getReportNameWiseAsync(ByVal CompanyID As Double, ByVal Name As String, ByVal Place As Short)
            Me.getReportNameWiseAsync(CompanyID, Name, Place, Nothing)
        End Sub

        Public Overloads Sub getReportNameWiseAsync(ByVal CompanyID As Double, ByVal Name As String, ByVal Place As Short, ByVal userState As Object)
            ' The delegate is cached in _completedCallback012 after the first call.
            If (Me._completedCallback012 Is Nothing) Then
                Me._completedCallback012 = AddressOf Me.RaiseGetReportNameWiseCompleted
            End If
            Me.InvokeAsync("getReportNameWise", New Object() {CompanyID, Name, Place}, Me._completedCallback012, userState)
        End Sub

        Private Sub RaiseGetReportNameWiseCompleted(ByVal e As Object)
            If (Not (Me.getReportNameWiseCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getReportNameWiseCompleted(Me, New getReportNameWiseCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' MessageName getReportNameWise1 separates this overload from the one with Place, and its
        ''' wire names use the old prefix.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/oldgetReportNamewise", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, ResponseElementName:="oldgetReportNamewiseResponse", RequestElementName:="oldgetReportNamewise", Use:=System.Web.Services.Description.SoapBindingUse.Literal), _
         System.Web.Services.WebMethodAttribute(MessageName:="getReportNameWise1")> _
        Public Function getReportNameWise(ByVal CompanyID As Double, ByVal Name As String) As <System.Xml.Serialization.XmlElementAttribute("oldgetReportNamewiseResult")> String
            ' Invoke resolves getReportNameWise1, not getReportNameWise, so this overload's two
            ' arguments are matched to its own two parameters.
            Dim results() As Object = Me.Invoke("getReportNameWise1", New Object() {CompanyID, Name})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub getReportNameWise1Async(ByVal CompanyID As Double, ByVal Name As String)
            Me.getReportNameWise1Async(CompanyID, Name, Nothing)
        End Sub

        Public Overloads Sub getReportNameWise1Async(ByVal CompanyID As Double, ByVal Name As String, ByVal userState As Object)
            ' _completedCallback013 keeps these completions apart from those of getReportNameWise.
            If (Me._completedCallback013 Is Nothing) Then
                Me._completedCallback013 = AddressOf Me.RaiseGetReportNameWise1Completed
            End If
            Me.InvokeAsync("getReportNameWise1", New Object() {CompanyID, Name}, Me._completedCallback013, userState)
        End Sub

        Private Sub RaiseGetReportNameWise1Completed(ByVal e As Object)
            If (Not (Me.getReportNameWise1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getReportNameWise1Completed(Me, New getReportNameWise1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' No ResponseElementName is set, so the reply element defaults to IsValidUserResponse and
        ''' the result element to IsValidUserResult.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsValidUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, Use:=System.Web.Services.Description.SoapBindingUse.Literal)> _
        Public Function IsValidUser(ByVal CompanyID As Short, ByVal AdminUserName As String, ByVal AdminPassword As String) As Double
            ' CompanyID is a Short here while the report operations take a Double, so the same
            ' company number is serialized as a different XML type in the two groups; the user
            ' name and password go as string elements in the body.
            Dim results() As Object = Me.Invoke("IsValidUser", New Object() {CompanyID, AdminUserName, AdminPassword})
            ' The result is cast to Double; CType(Nothing, Double) gives 0 in VB, so an empty
            ' result slot would read as 0 rather than raise an error.
            Return CType(results(0), Double)
        End Function

        Public Overloads Sub IsValidUserAsync(ByVal CompanyID As Short, ByVal AdminUserName As String, ByVal AdminPassword As String)
            Me.IsValidUserAsync(CompanyID, AdminUserName, AdminPassword, Nothing)
        End Sub

        Public Overloads Sub IsValidUserAsync(ByVal CompanyID As Short, ByVal AdminUserName As String, ByVal AdminPassword As String, ByVal userState As Object)
            ' The delegate is cached in _completedCallback014 after the first call.
            If (Me._completedCallback014 Is Nothing) Then
                Me._completedCallback014 = AddressOf Me.RaiseIsValidUserCompleted
            End If
            ' Same argument order as the blocking function; the reply reaches IsValidUserCompleted
            ' through RaiseIsValidUserCompleted.
            Me.InvokeAsync("IsValidUser", New Object() {CompanyID, AdminUserName, AdminPassword}, Me._completedCallback014, userState)
        End Sub

        Private Sub RaiseIsValidUserCompleted(ByVal e As Object)
            If (Not (Me.IsValidUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsValidUserCompleted(Me, New IsValidUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same parameters and return type as IsValidUser but a separate operation with its own
        ''' action and wire names.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsValidUserDVAT", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, Use:=System.Web.Services.Description.SoapBindingUse.Literal)> _
        Public Function IsValidUserDVAT(ByVal CompanyID As Short, ByVal AdminUserName As String, ByVal AdminPassword As String) As Double
            Dim results() As Object = Me.Invoke("IsValidUserDVAT", New Object() {CompanyID, AdminUserName, AdminPassword})
            Return CType(results(0), Double)
        End Function

        Public Overloads Sub IsValidUserDVATAsync(ByVal CompanyID As Short, ByVal AdminUserName As String, ByVal AdminPassword As String)
            Me.IsValidUserDVATAsync(CompanyID, AdminUserName, AdminPassword, Nothing)
        End Sub

        Public Overloads Sub IsValidUserDVATAsync(ByVal CompanyID As Short, ByVal AdminUserName As String, ByVal AdminPassword As String, ByVal userState As Object)
            ' _completedCallback015 routes these completions to IsValidUserDVATCompleted rather
            ' than IsValidUserCompleted.
            If (Me._completedCallback015 Is Nothing) Then
                Me._completedCallback015 = AddressOf Me.RaiseIsValidUserDVATCompleted
            End If
            Me.InvokeAsync("IsValidUserDVAT", New Object() {CompanyID, AdminUserName, AdminPassword}, Me._completedCallback015, userState)
        End Sub

        Private Sub RaiseIsValidUserDVATCompleted(ByVal e As Object)
            If (Not (Me.IsValidUserDVATCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsValidUserDVATCompleted(Me, New IsValidUserDVATCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Adds Place as a fourth parameter; no MessageName is needed because the .NET name
        ''' NewIsValidUser is already distinct from IsValidUser.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/NewIsValidUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, Use:=System.Web.Services.Description.SoapBindingUse.Literal)> _
        Public Function NewIsValidUser(ByVal CompanyID As Short, ByVal AdminUserName As String, ByVal AdminPassword As String, ByVal Place As Short) As Double
            ' Arguments go in the order CompanyID, AdminUserName, AdminPassword, Place, matching
            ' the parameter list.
            Dim results() As Object = Me.Invoke("NewIsValidUser", New Object() {CompanyID, AdminUserName, AdminPassword, Place})
            Return CType(results(0), Double)
        End Function

        Public Overloads Sub NewIsValidUserAsync(ByVal CompanyID As Short, ByVal AdminUserName As String, ByVal AdminPassword As String, ByVal Place As Short)
            Me.NewIsValidUserAsync(CompanyID, AdminUserName, AdminPassword, Place, Nothing)
        End Sub

        Public Overloads Sub NewIsValidUserAsync(ByVal CompanyID As Short, ByVal AdminUserName As String, ByVal AdminPassword As String, ByVal Place As Short, ByVal userState As Object)
            ' The delegate is cached in _completedCallback016 after the first call.
            If (Me._completedCallback016 Is Nothing) Then
                Me._completedCallback016 = AddressOf Me.RaiseNewIsValidUserCompleted
            End If
            Me.InvokeAsync("NewIsValidUser", New Object() {CompanyID, AdminUserName, AdminPassword, Place}, Me._completedCallback016, userState)
        End Sub

        Private Sub RaiseNewIsValidUserCompleted(ByVal e As Object)
            If (Not (Me.NewIsValidUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent NewIsValidUserCompleted(Me, New NewIsValidUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes no arguments and returns a DataSet, which the serializer rebuilds from the schema
        ''' and data carried in the reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getEventCalander", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, Use:=System.Web.Services.Description.SoapBindingUse.Literal)> _
        Public Function getEventCalander() As System.Data.DataSet
            ' New Object(-1) {} has upper bound -1, so it holds zero elements and matches the
            ' empty parameter list.
            Dim results() As Object = Me.Invoke("getEventCalander", New Object(-1) {})
            ' The DataSet is a new object built from each reply, so changes made to it stay local
            ' and are not sent back by this proxy.
            Return CType(results(0), System.Data.DataSet)
        End Function

        Public Overloads Sub getEventCalanderAsync()
            Me.getEventCalanderAsync(Nothing)
        End Sub

        Public Overloads Sub getEventCalanderAsync(ByVal userState As Object)
            ' The delegate is cached in _completedCallback017 after the first call.
            If (Me._completedCallback017 Is Nothing) Then
                Me._completedCallback017 = AddressOf Me.RaiseGetEventCalanderCompleted
            End If
            ' Sends the same empty argument array as the blocking call.
            Me.InvokeAsync("getEventCalander", New Object(-1) {}, Me._completedCallback017, userState)
        End Sub

        Private Sub RaiseGetEventCalanderCompleted(ByVal e As Object)
            If (Not (Me.getEventCalanderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getEventCalanderCompleted(Me, New getEventCalanderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getEventMaster", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, Use:=System.Web.Services.Description.SoapBindingUse.Literal)> _
        Public Function getEventMaster() As System.Data.DataSet
            ' Also sends zero arguments, so two calls differ only in when they run.
            Dim results() As Object = Me.Invoke("getEventMaster", New Object(-1) {})
            Return CType(results(0), System.Data.DataSet)
        End Function

        Public Overloads Sub getEventMasterAsync()
            Me.getEventMasterAsync(Nothing)
        End Sub

        Public Overloads Sub getEventMasterAsync(ByVal userState As Object)
            ' _completedCallback018 routes these completions to getEventMasterCompleted.
            If (Me._completedCallback018 Is Nothing) Then
                Me._completedCallback018 = AddressOf Me.RaiseGetEventMasterCompleted
            End If
            Me.InvokeAsync("getEventMaster", New Object(-1) {}, Me._completedCallback018, userState)
        End Sub

        Private Sub RaiseGetEventMasterCompleted(ByVal e As Object)
            If (Not (Me.getEventMasterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getEventMasterCompleted(Me, New getEventMasterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' SoapHeaderAttribute makes the proxy read the AuthHeaderValue member of this instance and
        ''' write it into the request header, so that member must be set before the call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"), _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ActivateSMSServiceDealer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, Use:=System.Web.Services.Description.SoapBindingUse.Literal)> _
        Public Function ActivateSMSServiceDealer(ByVal ContactName As String, ByVal CompanyName As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PinCode As String, ByVal Ph1 As String, ByVal Ph2 As String, ByVal Mobile As String, ByVal Email As String, ByVal ProductFrom As String, ByVal CDKey1 As String, ByVal CDKey2 As String, ByVal CDKey3 As String) As Integer
            ' Fourteen strings go in the order of the parameter list; since all share one type,
            ' swapping two such as Ph1 and Ph2 would not be caught by the compiler.
            Dim results() As Object = Me.Invoke("ActivateSMSServiceDealer", New Object() {ContactName, CompanyName, Address, City, State, PinCode, Ph1, Ph2, Mobile, Email, ProductFrom, CDKey1, CDKey2, CDKey3})
            ' The result is cast to Integer, unlike the Double returned by the user-check
            ' operations.
            Return CType(results(0), Integer)
        End Function

        Public Overloads Sub ActivateSMSServiceDealerAsync(ByVal ContactName As String, ByVal CompanyName As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PinCode As String, ByVal Ph1 As String, ByVal Ph2 As String, ByVal Mobile As String, ByVal Email As String, ByVal ProductFrom As String, ByVal CDKey1 As String, ByVal CDKey2 As String, ByVal CDKey3 As String)
            Me.ActivateSMSServiceDealerAsync(ContactName, CompanyName, Address, City, State, PinCode, Ph1, Ph2, Mobile, Email, ProductFrom, CDKey1, CDKey2, CDKey3, Nothing)
        End Sub

        Public Overloads Sub ActivateSMSServiceDealerAsync(ByVal ContactName As String, ByVal CompanyName As String, ByVal Address As String, ByVal City As String, ByVal State As String, ByVal PinCode As String, ByVal Ph1 As String, ByVal Ph2 As String, ByVal Mobile As String, ByVal Email As String, ByVal ProductFrom As String, ByVal CDKey1 As String, ByVal CDKey2 As String, ByVal CDKey3 As String, ByVal userState As Object)
            ' Unlike the numbered callback fields, this one is named after its operation and
            ' points at OnActivateSMSServiceDealerCompleted.
            If (Me._activateSMSServiceDealerCallback Is Nothing) Then
                Me._activateSMSServiceDealerCallback = AddressOf Me.OnActivateSMSServiceDealerCompleted
            End If
            ' Both paths look up the same method by name, so the async request carries the
            ' AuthHeaderValue header just as the blocking one does.
            Me.InvokeAsync("ActivateSMSServiceDealer", New Object() {ContactName, CompanyName, Address, City, State, PinCode, Ph1, Ph2, Mobile, Email, ProductFrom, CDKey1, CDKey2, CDKey3}, Me._activateSMSServiceDealerCallback, userState)
        End Sub

    End Class

End Namespace
