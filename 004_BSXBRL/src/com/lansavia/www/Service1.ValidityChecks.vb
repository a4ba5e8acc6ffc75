' Calls operations of a remote SOAP web service over HTTP. Each request is a wrapped
' document-literal message, and each reply is cast back to a .NET type. Each operation has three
' parts: a blocking function that calls Invoke and casts the first reply element, a pair of async
' overloads that start InvokeAsync, and a private callback that turns the completion into a typed
' event. Each operation's completion delegate is created on first use and then kept in its own
' _completedCallback field. The SoapHeader attribute on each blocking function makes every call
' send whatever the AuthHeaderValue member holds at call time as a SOAP header.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.lansavia.www
    
    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/LogTdsDetail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function LogTdsDetail(ByVal info As TDSData, ByRef errorMsg As String) As Object
            ' Invoke finds this method's metadata by the name given and maps the array elements to
            ' its parameters by position, so the array must follow the signature order. errorMsg
            ' goes out as an input because it is ByRef. Invoke blocks until the reply arrives and
            ' throws if the service answers with a SOAP fault or the HTTP request fails.
            Dim results() As Object = Me.Invoke("LogTdsDetail", New Object() {info, errorMsg})
            ' For a ByRef parameter, the reply array holds the out-values after the return value.
            ' Element 1 is therefore the service's errorMsg, and it overwrites the caller's
            ' variable.
            errorMsg = CType(results(1),String)
            ' Element 0 is the return value. Casting to Object converts nothing, so the caller
            ' gets whatever object the deserializer built for the untyped response element.
            Return CType(results(0),Object)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LogTdsDetailAsync(ByVal info As TDSData, ByVal errorMsg As String)
            ' Passing Nothing as userState means LogTdsDetailCompleted handlers get Nothing in
            ' UserState and cannot use it to tell overlapping LogTdsDetail calls apart.
            Me.LogTdsDetailAsync(info, errorMsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LogTdsDetailAsync(ByVal info As TDSData, ByVal errorMsg As String, ByVal userState As Object)
            ' The delegate is built only on the first async call and then kept in the field. Every
            ' later LogTdsDetailAsync call reuses that same instance instead of allocating a new
            ' one.
            If (Me._completedCallback065 Is Nothing) Then
                Me._completedCallback065 = AddressOf Me.OnLogTdsDetailCallback
            End If
            ' errorMsg is ByVal on this path, so a message returned by the service is never
            ' written back to the caller's variable. It reaches the caller only through the
            ' results carried by the completed event. InvokeAsync looks up the SOAP metadata of
            ' the blocking LogTdsDetail function by this name, so the two must keep the same name.
            Me.InvokeAsync("LogTdsDetail", New Object() {info, errorMsg}, Me._completedCallback065, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the asynchronous call finishes; arg is the InvokeCompletedEventArgs that
        ''' InvokeAsync passes in. The callback re-wraps that data in the operation's own event args
        ''' type and raises the event.
        ''' </summary>
        Private Sub OnLogTdsDetailCallback(ByVal arg As Object)
            ' LogTdsDetailCompletedEvent is the hidden delegate field Visual Basic creates for the
            ' LogTdsDetailCompleted event. When no handler is attached, the result and any error
            ' are dropped without notice.
            If (Not (Me.LogTdsDetailCompletedEvent) Is Nothing) Then
                ' The cast to InvokeCompletedEventArgs works because InvokeAsync always hands its
                ' completion callback that type.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied across unchanged, so a failed
                ' call reaches handlers through Error instead of as a thrown exception. In the
                ' event-based async pattern, the completion is posted to the synchronization
                ' context captured when the call started, such as a UI thread.
                RaiseEvent LogTdsDetailCompleted(Me, New LogTdsDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckD", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function CheckD(ByVal str As String, ByVal forceD As Boolean) As String
            ' The Boolean travels as an xsd boolean element after str, in that order. As with
            ' every blocking call here, a fault surfaces as an exception from Invoke.
            Dim results() As Object = Me.Invoke("CheckD", New Object() {str, forceD})
            ' A nil or absent reply element casts to Nothing for a String, so a caller can receive
            ' Nothing here as well as text.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckDAsync(ByVal str As String, ByVal forceD As Boolean)
            ' Forwards with a Nothing state, which is what CheckDCompleted handlers will see in
            ' UserState.
            Me.CheckDAsync(str, forceD, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckDAsync(ByVal str As String, ByVal forceD As Boolean, ByVal userState As Object)
            ' Lazily cached like the other operations, but in a field of its own. Callbacks of
            ' different operations therefore never share a delegate, and each one raises only its
            ' own event.
            If (Me._completedCallback066 Is Nothing) Then
                Me._completedCallback066 = AddressOf Me.OnCheckDCallback
            End If
            ' The argument array is built in the same order as in CheckD, so the blocking and
            ' async paths produce the same request body.
            Me.InvokeAsync("CheckD", New Object() {str, forceD}, Me._completedCallback066, userState)
        End Sub
        
        Private Sub OnCheckDCallback(ByVal arg As Object)
            ' Checking the backing delegate first avoids building event args when nobody is
            ' listening.
            If (Not (Me.CheckDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckDCompleted(Me, New CheckDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateSetupDownloadRequest", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function CreateSetupDownloadRequest() As String
            ' New Object(-1) {} is a zero-length array, because -1 is the upper bound in Visual
            ' Basic. The request element for this operation goes out with no child parameters.
            Dim results() As Object = Me.Invoke("CreateSetupDownloadRequest", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CreateSetupDownloadRequestAsync()
            ' Sends Nothing as the state; the other overload does the delegate caching.
            Me.CreateSetupDownloadRequestAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CreateSetupDownloadRequestAsync(ByVal userState As Object)
            If (Me._completedCallback067 Is Nothing) Then
                Me._completedCallback067 = AddressOf Me.OnCreateSetupDownloadRequestCallback
            End If
            ' As in the blocking version, the zero-length array means no parameters. The
            ' completion flows through OnCreateSetupDownloadRequestCallback.
            Me.InvokeAsync("CreateSetupDownloadRequest", New Object(-1) {}, Me._completedCallback067, userState)
        End Sub
        
        Private Sub OnCreateSetupDownloadRequestCallback(ByVal arg As Object)
            If (Not (Me.CreateSetupDownloadRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The returned String is found in the first element of Results, which
                ' CreateSetupDownloadRequestCompletedEventArgs carries to handlers.
                RaiseEvent CreateSetupDownloadRequestCompleted(Me, New CreateSetupDownloadRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckRequest", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function CheckRequest(ByVal email As String, ByVal mobile As Decimal) As String
            ' mobile is a Decimal, so it is written as an xsd decimal in plain digits; for
            ' example, 1234567890 goes out as that digit string with no exponent or rounding.
            ' email precedes it, matching the signature.
            Dim results() As Object = Me.Invoke("CheckRequest", New Object() {email, mobile})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckRequestAsync(ByVal email As String, ByVal mobile As Decimal)
            ' Forwards with a Nothing state.
            Me.CheckRequestAsync(email, mobile, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckRequestAsync(ByVal email As String, ByVal mobile As Decimal, ByVal userState As Object)
            If (Me._completedCallback068 Is Nothing) Then
                Me._completedCallback068 = AddressOf Me.OnCheckRequestCallback
            End If
            ' Order matters because values are mapped by position to the CheckRequest parameters.
            ' Swapping email and mobile would try to serialize a String as a Decimal and the other
            ' way round.
            Me.InvokeAsync("CheckRequest", New Object() {email, mobile}, Me._completedCallback068, userState)
        End Sub
        
        Private Sub OnCheckRequestCallback(ByVal arg As Object)
            If (Not (Me.CheckRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled is passed through, so handlers can tell a cancelled call from one that
                ' completed.
                RaiseEvent CheckRequestCompleted(Me, New CheckRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSrvDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function GetSrvDate() As String
            ' No parameters are sent. The reply is a String rather than a DateTime, so any
            ' parsing, and the format rules it needs, is left to the caller.
            Dim results() As Object = Me.Invoke("GetSrvDate", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSrvDateAsync()
            ' Forwards with a Nothing state.
            Me.GetSrvDateAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSrvDateAsync(ByVal userState As Object)
            If (Me._completedCallback069 Is Nothing) Then
                Me._completedCallback069 = AddressOf Me.OnGetSrvDateCallback
            End If
            ' Also uses the zero-length argument array. The completion reaches
            ' OnGetSrvDateCallback through the cached delegate.
            Me.InvokeAsync("GetSrvDate", New Object(-1) {}, Me._completedCallback069, userState)
        End Sub
        
        Private Sub OnGetSrvDateCallback(ByVal arg As Object)
            ' When no GetSrvDateCompleted handler is attached, the returned value is discarded.
            If (Not (Me.GetSrvDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSrvDateCompleted(Me, New GetSrvDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Getnews", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function Getnews(ByVal productid As Short) As String
            ' productid is a Short, so only values from -32768 to 32767 can be passed. It travels
            ' as an xsd short element.
            Dim results() As Object = Me.Invoke("Getnews", New Object() {productid})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetnewsAsync(ByVal productid As Short)
            ' Forwards with a Nothing state.
            Me.GetnewsAsync(productid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetnewsAsync(ByVal productid As Short, ByVal userState As Object)
            If (Me._completedCallback070 Is Nothing) Then
                Me._completedCallback070 = AddressOf Me.OnGetnewsCallback
            End If
            ' A one-element array holds the boxed Short; its count and order must match Getnews.
            Me.InvokeAsync("Getnews", New Object() {productid}, Me._completedCallback070, userState)
        End Sub
        
        Private Sub OnGetnewsCallback(ByVal arg As Object)
            If (Not (Me.GetnewsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetnewsCompleted(Me, New GetnewsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetHash", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function GetHash(ByVal Year As String) As String
            ' Year is sent as a String, not a number, so whatever text the caller passes,
            ' including an empty string, goes out unchanged for the service to interpret.
            Dim results() As Object = Me.Invoke("GetHash", New Object() {Year})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetHashAsync(ByVal Year As String)
            ' Forwards with a Nothing state.
            Me.GetHashAsync(Year, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetHashAsync(ByVal Year As String, ByVal userState As Object)
            If (Me._completedCallback071 Is Nothing) Then
                Me._completedCallback071 = AddressOf Me.OnGetHashCallback
            End If
            ' The reply text reaches GetHashCompleted handlers as the first element of the
            ' results.
            Me.InvokeAsync("GetHash", New Object() {Year}, Me._completedCallback071, userState)
        End Sub
        
        Private Sub OnGetHashCallback(ByVal arg As Object)
            If (Not (Me.GetHashCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetHashCompleted(Me, New GetHashCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckLicPeriod", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function CheckLicPeriod(ByVal Key As String) As String
            ' Key is sent exactly as given. The String reply carries whatever the service decides;
            ' no check is made on this side.
            Dim results() As Object = Me.Invoke("CheckLicPeriod", New Object() {Key})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckLicPeriodAsync(ByVal Key As String)
            Me.CheckLicPeriodAsync(Key, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckLicPeriodAsync(ByVal Key As String, ByVal userState As Object)
            If (Me._completedCallback072 Is Nothing) Then
                Me._completedCallback072 = AddressOf Me.OnCheckLicPeriodCallback
            End If
            ' Reuses _completedCallback072 after the first call, so repeated checks allocate no
            ' new delegate.
            Me.InvokeAsync("CheckLicPeriod", New Object() {Key}, Me._completedCallback072, userState)
        End Sub
        
        Private Sub OnCheckLicPeriodCallback(ByVal arg As Object)
            If (Not (Me.CheckLicPeriodCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckLicPeriodCompleted(Me, New CheckLicPeriodCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AllowedAppCore", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function AllowedAppCore(ByVal Key As String) As String
            ' Has the same single-string request shape as CheckLicPeriod and CheckSrvNew. Its
            ' different SOAP action is what makes the service treat it as a separate operation.
            Dim results() As Object = Me.Invoke("AllowedAppCore", New Object() {Key})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AllowedAppCoreAsync(ByVal Key As String)
            Me.AllowedAppCoreAsync(Key, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AllowedAppCoreAsync(ByVal Key As String, ByVal userState As Object)
            If (Me._completedCallback073 Is Nothing) Then
                Me._completedCallback073 = AddressOf Me.OnAllowedAppCoreCallback
            End If
            ' Completion is reported through AllowedAppCoreCompleted only.
            Me.InvokeAsync("AllowedAppCore", New Object() {Key}, Me._completedCallback073, userState)
        End Sub
        
        Private Sub OnAllowedAppCoreCallback(ByVal arg As Object)
            If (Not (Me.AllowedAppCoreCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AllowedAppCoreCompleted(Me, New AllowedAppCoreCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckModule", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function CheckModule(ByVal Key As String) As Integer
            ' Unlike the neighbouring key checks, this operation returns an Integer rather than a
            ' String.
            Dim results() As Object = Me.Invoke("CheckModule", New Object() {Key})
            ' CType unboxes the Integer. If the first element came back as Nothing, CType would
            ' give 0, so a zero result looks the same as an absent one.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckModuleAsync(ByVal Key As String)
            Me.CheckModuleAsync(Key, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckModuleAsync(ByVal Key As String, ByVal userState As Object)
            If (Me._completedCallback074 Is Nothing) Then
                Me._completedCallback074 = AddressOf Me.OnCheckModuleCallback
            End If
            ' CheckModuleCompleted handlers get the Integer inside the event's results, still
            ' boxed as Object.
            Me.InvokeAsync("CheckModule", New Object() {Key}, Me._completedCallback074, userState)
        End Sub
        
        Private Sub OnCheckModuleCallback(ByVal arg As Object)
            If (Not (Me.CheckModuleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckModuleCompleted(Me, New CheckModuleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckSrvNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function CheckSrvNew(ByVal Key As String) As String
            ' Sends one String and returns one String, like CheckLicPeriod, but under its own SOAP
            ' action.
            Dim results() As Object = Me.Invoke("CheckSrvNew", New Object() {Key})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckSrvNewAsync(ByVal Key As String)
            Me.CheckSrvNewAsync(Key, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckSrvNewAsync(ByVal Key As String, ByVal userState As Object)
            If (Me._completedCallback075 Is Nothing) Then
                Me._completedCallback075 = AddressOf Me.OnCheckSrvNewCallback
            End If
            ' The completion goes through _completedCallback075 to CheckSrvNewCompleted.
            Me.InvokeAsync("CheckSrvNew", New Object() {Key}, Me._completedCallback075, userState)
        End Sub
        
        Private Sub OnCheckSrvNewCallback(ByVal arg As Object)
            If (Not (Me.CheckSrvNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckSrvNewCompleted(Me, New CheckSrvNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckvalidityForTDNew1", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function CheckvalidityForTDNew1(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Key() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The base64Binary attribute makes the byte array travel as base64 text in the request
            ' element. An empty array therefore goes out as an empty element.
            Dim results() As Object = Me.Invoke("CheckvalidityForTDNew1", New Object() {Key})
            ' The reply element is also declared base64Binary, so it is decoded back into bytes
            ' before this cast, which only changes the static type.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckvalidityForTDNew1Async(ByVal Key() As Byte)
            Me.CheckvalidityForTDNew1Async(Key, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckvalidityForTDNew1Async(ByVal Key() As Byte, ByVal userState As Object)
            If (Me._completedCallback076 Is Nothing) Then
                Me._completedCallback076 = AddressOf Me.OnCheckvalidityForTDNew1Callback
            End If
            ' CheckvalidityForTDNew1, CheckvalidityForTDNew and CheckvalidityForTD share the same
            ' shape, bytes in and bytes out. They differ only in SOAP action, callback field and
            ' event.
            Me.InvokeAsync("CheckvalidityForTDNew1", New Object() {Key}, Me._completedCallback076, userState)
        End Sub
        
        Private Sub OnCheckvalidityForTDNew1Callback(ByVal arg As Object)
            If (Not (Me.CheckvalidityForTDNew1CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckvalidityForTDNew1Completed(Me, New CheckvalidityForTDNew1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckvalidityForTDNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function CheckvalidityForTDNew(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Key() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Same base64 request and reply handling as CheckvalidityForTDNew1, sent under the
            ' CheckvalidityForTDNew action.
            Dim results() As Object = Me.Invoke("CheckvalidityForTDNew", New Object() {Key})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckvalidityForTDNewAsync(ByVal Key() As Byte)
            Me.CheckvalidityForTDNewAsync(Key, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckvalidityForTDNewAsync(ByVal Key() As Byte, ByVal userState As Object)
            If (Me._completedCallback077 Is Nothing) Then
                Me._completedCallback077 = AddressOf Me.OnCheckvalidityForTDNewCallback
            End If
            ' Uses _completedCallback077, which is separate from the New1 field, so each of the
            ' three TD checks raises only its own completed event.
            Me.InvokeAsync("CheckvalidityForTDNew", New Object() {Key}, Me._completedCallback077, userState)
        End Sub
        
        Private Sub OnCheckvalidityForTDNewCallback(ByVal arg As Object)
            If (Not (Me.CheckvalidityForTDNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckvalidityForTDNewCompleted(Me, New CheckvalidityForTDNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckvalidityForTD", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function CheckvalidityForTD(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Key() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Also exchanges base64-encoded bytes both ways; a Nothing reply element casts to a
            ' Nothing array.
            Dim results() As Object = Me.Invoke("CheckvalidityForTD", New Object() {Key})
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckvalidityForTDAsync(ByVal Key() As Byte)
            Me.CheckvalidityForTDAsync(Key, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckvalidityForTDAsync(ByVal Key() As Byte, ByVal userState As Object)
            If (Me._completedCallback078 Is Nothing) Then
                Me._completedCallback078 = AddressOf Me.OnCheckvalidityForTDCallback
            End If
            Me.InvokeAsync("CheckvalidityForTD", New Object() {Key}, Me._completedCallback078, userState)
        End Sub
        
        Private Sub OnCheckvalidityForTDCallback(ByVal arg As Object)
            If (Not (Me.CheckvalidityForTDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The byte array result reaches CheckvalidityForTDCompleted handlers through
                ' Results, unchanged.
                RaiseEvent CheckvalidityForTDCompleted(Me, New CheckvalidityForTDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/updatevalidityForTD", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function updatevalidityForTD(ByVal pNO As String, ByVal AssName As String) As Object
            ' pNO and AssName are sent as two string elements in that order. The return value is
            ' untyped.
            Dim results() As Object = Me.Invoke("updatevalidityForTD", New Object() {pNO, AssName})
            ' No conversion takes place; the caller gets the deserialized object as is.
            Return CType(results(0),Object)
        End Function
        
        '''<remarks/>
        Public Overloads Sub updatevalidityForTDAsync(ByVal pNO As String, ByVal AssName As String)
            Me.updatevalidityForTDAsync(pNO, AssName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub updatevalidityForTDAsync(ByVal pNO As String, ByVal AssName As String, ByVal userState As Object)
            If (Me._completedCallback079 Is Nothing) Then
                Me._completedCallback079 = AddressOf Me.OnUpdatevalidityForTDCallback
            End If
            ' Uses the same argument order as the blocking call, since InvokeAsync maps by
            ' position through the updatevalidityForTD metadata.
            Me.InvokeAsync("updatevalidityForTD", New Object() {pNO, AssName}, Me._completedCallback079, userState)
        End Sub
        
        Private Sub OnUpdatevalidityForTDCallback(ByVal arg As Object)
            If (Not (Me.updatevalidityForTDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent updatevalidityForTDCompleted(Me, New updatevalidityForTDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/updatevalidityForTDStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function updatevalidityForTDStatus(ByVal pNO As String, ByVal AssName As String, ByVal status As Integer) As Object
            ' status is an Integer sent as the third element. Apart from it, the request matches
            ' updatevalidityForTD.
            Dim results() As Object = Me.Invoke("updatevalidityForTDStatus", New Object() {pNO, AssName, status})
            Return CType(results(0),Object)
        End Function
        
        '''<remarks/>
        Public Overloads Sub updatevalidityForTDStatusAsync(ByVal pNO As String, ByVal AssName As String, ByVal status As Integer)
            Me.updatevalidityForTDStatusAsync(pNO, AssName, status, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub updatevalidityForTDStatusAsync(ByVal pNO As String, ByVal AssName As String, ByVal status As Integer, ByVal userState As Object)
            If (Me._completedCallback080 Is Nothing) Then
                Me._completedCallback080 = AddressOf Me.OnUpdatevalidityForTDStatusCallback
            End If
            ' Three elements are sent, in signature order. The completion goes through
            ' _completedCallback080.
            Me.InvokeAsync("updatevalidityForTDStatus", New Object() {pNO, AssName, status}, Me._completedCallback080, userState)
        End Sub
        
        Private Sub OnUpdatevalidityForTDStatusCallback(ByVal arg As Object)
            If (Not (Me.updatevalidityForTDStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent updatevalidityForTDStatusCompleted(Me, New updatevalidityForTDStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Checkvalidity", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function Checkvalidity(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Key() As Byte) As Object
            ' Sends base64 bytes like the TD checks but returns an untyped Object rather than a
            ' byte array, so callers must inspect the runtime type of the result.
            Dim results() As Object = Me.Invoke("Checkvalidity", New Object() {Key})
            Return CType(results(0),Object)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckvalidityAsync(ByVal Key() As Byte)
            Me.CheckvalidityAsync(Key, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckvalidityAsync(ByVal Key() As Byte, ByVal userState As Object)
            If (Me._completedCallback081 Is Nothing) Then
                Me._completedCallback081 = AddressOf Me.OnCheckvalidityCallback
            End If
            ' The completion goes through _completedCallback081 to CheckvalidityCompleted.
            Me.InvokeAsync("Checkvalidity", New Object() {Key}, Me._completedCallback081, userState)
        End Sub
        
        Private Sub OnCheckvalidityCallback(ByVal arg As Object)
            If (Not (Me.CheckvalidityCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the completion for CheckvalidityCompleted handlers; any Error from the
                ' call is carried to them here.
                RaiseEvent CheckvalidityCompleted(Me, New CheckvalidityCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
