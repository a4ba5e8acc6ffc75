' Client proxy for a remote SOAP service: each operation has a blocking method that calls the base
' Invoke with the operation name and an argument array in parameter order, then casts the first
' result to the declared return type. Most operations also have a pair of async overloads and a
' private raiser. The async overload lazily stores a SendOrPostCallback to that raiser and hands
' it to InvokeAsync. When the call ends, the base class calls the raiser with an
' InvokeCompletedEventArgs, and the raiser repackages it into the operation's own event args and
' raises its Completed event. Each synchronous method carries a SoapHeader attribute naming
' AuthHeaderValue, so whatever that member holds is sent as a SOAP header on every request. The
' only state kept here is the per-operation callback fields, filled on first async use and reused
' afterwards.
Option Strict On
Option Explicit On


Namespace Microsoft.Web.WebUtil.com.lansavia.www
    
    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each field holds the completion callback for one async operation. It stays Nothing until
        ''' the first matching ...Async call assigns the Raise...Completed method, and later calls
        ''' reuse the same delegate instead of building a new one each time.
        ''' </summary>
        Private CheckDOperationCompleted As System.Threading.SendOrPostCallback
        Private CheckLicPeriodOperationCompleted As System.Threading.SendOrPostCallback
        Private CheckModuleOperationCompleted As System.Threading.SendOrPostCallback
        Private CheckRequestOperationCompleted As System.Threading.SendOrPostCallback
        Private CheckSrvNewOperationCompleted As System.Threading.SendOrPostCallback
        Private CheckSrvOperationCompleted As System.Threading.SendOrPostCallback
        Private CheckvalidityForTDOperationCompleted As System.Threading.SendOrPostCallback
        Private CheckvalidityOperationCompleted As System.Threading.SendOrPostCallback
        Private CreateSetupDownloadRequestOperationCompleted As System.Threading.SendOrPostCallback
        Private GetHashOperationCompleted As System.Threading.SendOrPostCallback
        Private GetSrvDateOperationCompleted As System.Threading.SendOrPostCallback
        Private GetnewsOperationCompleted As System.Threading.SendOrPostCallback
        Private SaveDetailExtOperationCompleted As System.Threading.SendOrPostCallback
        Private SaveDetailOperationCompleted As System.Threading.SendOrPostCallback
        Private SendMailOperationCompleted As System.Threading.SendOrPostCallback
        Private UpdateSetupDownloadRequestOperationCompleted As System.Threading.SendOrPostCallback
        ''' <summary>
        ''' Field names follow the operation names letter for letter, including the lower-case
        ''' updatevalidityForTD. Each field is assigned only inside its own operation's ...Async
        ''' overload, so renaming one side without the other leaves that operation's callback
        ''' Nothing or unused.
        ''' </summary>
        Private updatevalidityForTDOperationCompleted As System.Threading.SendOrPostCallback
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendMail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendMail(ByVal From As String, ByVal ToString As String, ByVal Subject As String, ByVal Body As String) As String
            ' Invoke finds this method's SOAP metadata by the name given and serializes the array
            ' as a wrapped literal request whose element names come from the parameters. The array
            ' order must match the parameter list. The call blocks until a reply arrives or
            ' Timeout (100000 ms by default) passes, and a server fault surfaces here as a
            ' SoapException, not as a return value.
            Dim results() As Object = Me.Invoke("SendMail", New Object() {From, ToString, Subject, Body})
            ' Option Strict On forbids implicit narrowing from Object, hence the explicit CType. A
            ' Nothing result converts to Nothing rather than throwing. Inside this method,
            ' ToString names the parameter and shadows the inherited method.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendMailAsync(ByVal From As String, ByVal ToString As String, ByVal Subject As String, ByVal Body As String)
            ' Delegates to the full overload with no user state, so the Completed handler sees
            ' UserState as Nothing and cannot tell overlapping SendMail calls apart by it.
            Me.SendMailAsync(From, ToString, Subject, Body, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendMailAsync(ByVal From As String, ByVal ToString As String, ByVal Subject As String, ByVal Body As String, ByVal userState As Object)
            ' Lazy creation of the cached callback. The check is unsynchronized; two threads
            ' racing here would each store a delegate to the same raiser on the same instance.
            If (Me.SendMailOperationCompleted Is Nothing) Then
                Me.SendMailOperationCompleted = AddressOf Me.RaiseSendMailCompleted
            End If
            ' Returns at once. When the reply, a fault or a cancellation arrives, the base class
            ' calls the cached callback with an InvokeCompletedEventArgs, posted through the
            ' synchronization context captured for the operation when one exists, such as a UI
            ' thread.
            Me.InvokeAsync("SendMail", New Object() {From, ToString, Subject, Body}, Me.SendMailOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion target for async SendMail. It raises nothing when no handler is attached, so
        ''' with no subscriber both the result and any error of the call are dropped silently.
        ''' </summary>
        Private Sub RaiseSendMailCompleted(ByVal arg As Object)
            ' SendMailCompletedEvent is the delegate field Visual Basic declares implicitly for
            ' the SendMailCompleted event; Nothing means no handler is subscribed.
            If (Not (Me.SendMailCompletedEvent) Is Nothing) Then
                ' The callback parameter is typed Object to fit SendOrPostCallback, and
                ' InvokeAsync passes an InvokeCompletedEventArgs, so the cast recovers the real
                ' type.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are forwarded rather than thrown, so a failed or cancelled
                ' call reaches handlers only through these values. Handlers have to inspect them
                ' before relying on the result.
                RaiseEvent SendMailCompleted(Me, New SendMailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateSetupDownloadRequest", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSetupDownloadRequest(ByVal email As String, ByVal mobile As Decimal, ByVal proname As String) As Object
            ' mobile is a Decimal, so it is sent as a number: a value such as 0987 arrives as 987,
            ' and separators or a leading plus sign cannot be carried at all.
            Dim results() As Object = Me.Invoke("UpdateSetupDownloadRequest", New Object() {email, mobile, proname})
            ' The declared return type is Object, so the cast is a no-op and callers receive
            ' whatever the deserializer built from the response element, which they must inspect
            ' or cast themselves.
            Return CType(results(0),Object)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateSetupDownloadRequestAsync(ByVal email As String, ByVal mobile As Decimal, ByVal proname As String)
            ' Same parameters as the blocking call; the outcome is delivered through
            ' UpdateSetupDownloadRequestCompleted instead of a return value.
            Me.UpdateSetupDownloadRequestAsync(email, mobile, proname, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateSetupDownloadRequestAsync(ByVal email As String, ByVal mobile As Decimal, ByVal proname As String, ByVal userState As Object)
            If (Me.UpdateSetupDownloadRequestOperationCompleted Is Nothing) Then
                Me.UpdateSetupDownloadRequestOperationCompleted = AddressOf Me.RaiseUpdateSetupDownloadRequestCompleted
            End If
            ' Arguments go in the same order as in the blocking call. Any mismatch between the two
            ' argument arrays would send different requests for the same operation.
            Me.InvokeAsync("UpdateSetupDownloadRequest", New Object() {email, mobile, proname}, Me.UpdateSetupDownloadRequestOperationCompleted, userState)
        End Sub
        
        Private Sub RaiseUpdateSetupDownloadRequestCompleted(ByVal arg As Object)
            ' With no subscriber the completed call is ignored, including any exception held in
            ' its Error.
            If (Not (Me.UpdateSetupDownloadRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateSetupDownloadRequestCompleted(Me, New UpdateSetupDownloadRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveDetailExt", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveDetailExt(ByVal info As SoftwareInfo_Ext) As Object
            ' info is a complex type the XML serializer writes out through its public read/write
            ' members. It is a different type from softwareinfo, so the two are not
            ' interchangeable between SaveDetailExt and SaveDetail.
            Dim results() As Object = Me.Invoke("SaveDetailExt", New Object() {info})
            Return CType(results(0),Object)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveDetailExtAsync(ByVal info As SoftwareInfo_Ext)
            ' Convenience overload that supplies Nothing as user state to the full
            ' SaveDetailExtAsync.
            Me.SaveDetailExtAsync(info, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveDetailExtAsync(ByVal info As SoftwareInfo_Ext, ByVal userState As Object)
            ' First async SaveDetailExt call stores the raiser; later calls reuse the stored
            ' delegate.
            If (Me.SaveDetailExtOperationCompleted Is Nothing) Then
                Me.SaveDetailExtOperationCompleted = AddressOf Me.RaiseSaveDetailExtCompleted
            End If
            ' The info object is captured in the argument array and serialized when the request is
            ' sent. Changing its members right after this call may race with serialization on the
            ' background request.
            Me.InvokeAsync("SaveDetailExt", New Object() {info}, Me.SaveDetailExtOperationCompleted, userState)
        End Sub
        
        Private Sub RaiseSaveDetailExtCompleted(ByVal arg As Object)
            ' Completion of SaveDetailExt is reported only if someone subscribed to
            ' SaveDetailExtCompleted before the reply arrived.
            If (Not (Me.SaveDetailExtCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveDetailExtCompleted(Me, New SaveDetailExtCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveDetail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveDetail(ByVal info As softwareinfo) As Object
            ' Takes the lower-case softwareinfo type, distinct from SoftwareInfo_Ext. The reply is
            ' returned untyped as Object, so any meaning of the response is left to the caller.
            Dim results() As Object = Me.Invoke("SaveDetail", New Object() {info})
            Return CType(results(0),Object)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveDetailAsync(ByVal info As softwareinfo)
            Me.SaveDetailAsync(info, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveDetailAsync(ByVal info As softwareinfo, ByVal userState As Object)
            If (Me.SaveDetailOperationCompleted Is Nothing) Then
                Me.SaveDetailOperationCompleted = AddressOf Me.RaiseSaveDetailCompleted
            End If
            ' Same dispatch as SaveDetailExtAsync but under the operation name SaveDetail, which
            ' selects a different SOAP action and request element.
            Me.InvokeAsync("SaveDetail", New Object() {info}, Me.SaveDetailOperationCompleted, userState)
        End Sub
        
        Private Sub RaiseSaveDetailCompleted(ByVal arg As Object)
            If (Not (Me.SaveDetailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveDetailCompleted(Me, New SaveDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckD", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckD(ByVal str As String, ByVal forceD As Boolean) As String
            ' forceD is a Boolean and is written as the XML values true or false. str is sent as
            ' given, and a Nothing str is serialized according to the element's XML rules rather
            ' than as an empty string.
            Dim results() As Object = Me.Invoke("CheckD", New Object() {str, forceD})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckDAsync(ByVal str As String, ByVal forceD As Boolean)
            Me.CheckDAsync(str, forceD, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckDAsync(ByVal str As String, ByVal forceD As Boolean, ByVal userState As Object)
            ' Caches the CheckD raiser on first use, so repeated CheckDAsync calls share one
            ' callback instance.
            If (Me.CheckDOperationCompleted Is Nothing) Then
                Me.CheckDOperationCompleted = AddressOf Me.RaiseCheckDCompleted
            End If
            Me.InvokeAsync("CheckD", New Object() {str, forceD}, Me.CheckDOperationCompleted, userState)
        End Sub
        
        Private Sub RaiseCheckDCompleted(ByVal arg As Object)
            If (Not (Me.CheckDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is passed as the whole array the base class received; the event args
                ' type decides how it exposes element 0 as the CheckD string.
                RaiseEvent CheckDCompleted(Me, New CheckDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateSetupDownloadRequest", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateSetupDownloadRequest() As String
            ' New Object(-1) {} has upper bound -1, giving a zero-length array. The operation
            ' takes no parameters, but Invoke still receives an array, not Nothing.
            Dim results() As Object = Me.Invoke("CreateSetupDownloadRequest", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CreateSetupDownloadRequestAsync()
            ' With no arguments besides user state, this overload only fixes userState to Nothing.
            Me.CreateSetupDownloadRequestAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CreateSetupDownloadRequestAsync(ByVal userState As Object)
            If (Me.CreateSetupDownloadRequestOperationCompleted Is Nothing) Then
                Me.CreateSetupDownloadRequestOperationCompleted = AddressOf Me.RaiseCreateSetupDownloadRequestCompleted
            End If
            ' The empty argument array here must stay in step with the blocking call; both
            ' describe the same parameterless request.
            Me.InvokeAsync("CreateSetupDownloadRequest", New Object(-1) {}, Me.CreateSetupDownloadRequestOperationCompleted, userState)
        End Sub
        
        Private Sub RaiseCreateSetupDownloadRequestCompleted(ByVal arg As Object)
            If (Not (Me.CreateSetupDownloadRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises CreateSetupDownloadRequestCompleted on the context InvokeAsync captured,
                ' provided a handler exists at that moment.
                RaiseEvent CreateSetupDownloadRequestCompleted(Me, New CreateSetupDownloadRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckRequest", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckRequest(ByVal email As String, ByVal mobile As Decimal) As String
            ' Same email/mobile pair as UpdateSetupDownloadRequest, with mobile again sent as a
            ' Decimal. For example, a mobile of 9876543210D is sent as the digits 9876543210 with
            ' no formatting.
            Dim results() As Object = Me.Invoke("CheckRequest", New Object() {email, mobile})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckRequestAsync(ByVal email As String, ByVal mobile As Decimal)
            Me.CheckRequestAsync(email, mobile, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckRequestAsync(ByVal email As String, ByVal mobile As Decimal, ByVal userState As Object)
            ' Stores the raiser once per instance; the field is shared by every CheckRequestAsync
            ' call made on this proxy.
            If (Me.CheckRequestOperationCompleted Is Nothing) Then
                Me.CheckRequestOperationCompleted = AddressOf Me.RaiseCheckRequestCompleted
            End If
            Me.InvokeAsync("CheckRequest", New Object() {email, mobile}, Me.CheckRequestOperationCompleted, userState)
        End Sub
        
        Private Sub RaiseCheckRequestCompleted(ByVal arg As Object)
            If (Not (Me.CheckRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState pass straight through, so the handler can match
                ' the reply to the request by the userState object it supplied.
                RaiseEvent CheckRequestCompleted(Me, New CheckRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSrvDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSrvDate() As String
            ' The server date arrives as a String, not a DateTime, so any parsing, and its culture
            ' and format, is left to the caller.
            Dim results() As Object = Me.Invoke("GetSrvDate", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSrvDateAsync()
            Me.GetSrvDateAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSrvDateAsync(ByVal userState As Object)
            If (Me.GetSrvDateOperationCompleted Is Nothing) Then
                Me.GetSrvDateOperationCompleted = AddressOf Me.RaiseGetSrvDateCompleted
            End If
            ' Parameterless request like CreateSetupDownloadRequestAsync; only the operation name
            ' and the callback differ.
            Me.InvokeAsync("GetSrvDate", New Object(-1) {}, Me.GetSrvDateOperationCompleted, userState)
        End Sub
        
        Private Sub RaiseGetSrvDateCompleted(ByVal arg As Object)
            If (Not (Me.GetSrvDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSrvDateCompleted(Me, New GetSrvDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Getnews", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Getnews(ByVal productid As Short) As String
            ' productid is a Short, so callers are limited to -32768 through 32767. A larger
            ' Integer must be narrowed explicitly under Option Strict, and that narrowing throws
            ' OverflowException for values out of range.
            Dim results() As Object = Me.Invoke("Getnews", New Object() {productid})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetnewsAsync(ByVal productid As Short)
            Me.GetnewsAsync(productid, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetnewsAsync(ByVal productid As Short, ByVal userState As Object)
            ' Caches the Getnews raiser the first time an async Getnews request is made.
            If (Me.GetnewsOperationCompleted Is Nothing) Then
                Me.GetnewsOperationCompleted = AddressOf Me.RaiseGetnewsCompleted
            End If
            Me.InvokeAsync("Getnews", New Object() {productid}, Me.GetnewsOperationCompleted, userState)
        End Sub
        
        Private Sub RaiseGetnewsCompleted(ByVal arg As Object)
            If (Not (Me.GetnewsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers of GetnewsCompleted receive the string result wrapped with the error
                ' and cancellation state of the call.
                RaiseEvent GetnewsCompleted(Me, New GetnewsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetHash", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetHash(ByVal Year As String) As String
            ' Year is passed as a String, so the value travels exactly as the caller formats it;
            ' 2024 and "24" are different requests.
            Dim results() As Object = Me.Invoke("GetHash", New Object() {Year})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetHashAsync(ByVal Year As String)
            Me.GetHashAsync(Year, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetHashAsync(ByVal Year As String, ByVal userState As Object)
            ' Lazy binding of the GetHash callback, following the same pattern as every other
            ' async overload here.
            If (Me.GetHashOperationCompleted Is Nothing) Then
                Me.GetHashOperationCompleted = AddressOf Me.RaiseGetHashCompleted
            End If
            Me.InvokeAsync("GetHash", New Object() {Year}, Me.GetHashOperationCompleted, userState)
        End Sub
        
        Private Sub RaiseGetHashCompleted(ByVal arg As Object)
            If (Not (Me.GetHashCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetHashCompleted(Me, New GetHashCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckLicPeriod", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckLicPeriod(ByVal Key As String) As String
            ' Key is sent as a single string element, and the String reply is returned unchanged
            ' apart from the cast.
            Dim results() As Object = Me.Invoke("CheckLicPeriod", New Object() {Key})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckLicPeriodAsync(ByVal Key As String)
            Me.CheckLicPeriodAsync(Key, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckLicPeriodAsync(ByVal Key As String, ByVal userState As Object)
            If (Me.CheckLicPeriodOperationCompleted Is Nothing) Then
                Me.CheckLicPeriodOperationCompleted = AddressOf Me.RaiseCheckLicPeriodCompleted
            End If
            ' The Key string is the only payload; the callback field set above routes the reply to
            ' RaiseCheckLicPeriodCompleted.
            Me.InvokeAsync("CheckLicPeriod", New Object() {Key}, Me.CheckLicPeriodOperationCompleted, userState)
        End Sub
        
        Private Sub RaiseCheckLicPeriodCompleted(ByVal arg As Object)
            If (Not (Me.CheckLicPeriodCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckLicPeriodCompleted(Me, New CheckLicPeriodCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckModule", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckModule(ByVal Key As String) As Integer
            Dim results() As Object = Me.Invoke("CheckModule", New Object() {Key})
            ' The only operation here with an Integer result. CType of a Nothing result yields 0,
            ' so a 0 cannot be told apart from an absent value.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckModuleAsync(ByVal Key As String)
            Me.CheckModuleAsync(Key, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckModuleAsync(ByVal Key As String, ByVal userState As Object)
            If (Me.CheckModuleOperationCompleted Is Nothing) Then
                Me.CheckModuleOperationCompleted = AddressOf Me.RaiseCheckModuleCompleted
            End If
            ' The Integer result reaches handlers through CheckModuleCompletedEventArgs rather
            ' than as a return value.
            Me.InvokeAsync("CheckModule", New Object() {Key}, Me.CheckModuleOperationCompleted, userState)
        End Sub
        
        Private Sub RaiseCheckModuleCompleted(ByVal arg As Object)
            If (Not (Me.CheckModuleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckModuleCompleted(Me, New CheckModuleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckSrvNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckSrvNew(ByVal Key As String) As String
            ' Same Key-to-String shape as CheckSrv and CheckSrvGen. Only the operation name
            ' differs, so passing the wrong name string would call the wrong server operation.
            Dim results() As Object = Me.Invoke("CheckSrvNew", New Object() {Key})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckSrvNewAsync(ByVal Key As String)
            Me.CheckSrvNewAsync(Key, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckSrvNewAsync(ByVal Key As String, ByVal userState As Object)
            If (Me.CheckSrvNewOperationCompleted Is Nothing) Then
                Me.CheckSrvNewOperationCompleted = AddressOf Me.RaiseCheckSrvNewCompleted
            End If
            ' Dispatches under the name CheckSrvNew; the callback field must be the CheckSrvNew
            ' one or its completion would raise another operation's event.
            Me.InvokeAsync("CheckSrvNew", New Object() {Key}, Me.CheckSrvNewOperationCompleted, userState)
        End Sub
        
        Private Sub RaiseCheckSrvNewCompleted(ByVal arg As Object)
            If (Not (Me.CheckSrvNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckSrvNewCompleted(Me, New CheckSrvNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckvalidityForTD", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckvalidityForTD(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Key() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Both the Key bytes and the reply are marked base64Binary, so the bytes travel as
            ' base64 text. For example, the bytes 1, 2, 3 are sent as AQID and decoded back into
            ' an array on return.
            Dim results() As Object = Me.Invoke("CheckvalidityForTD", New Object() {Key})
            ' The cast yields a new Byte() built by the deserializer from the base64 reply; a
            ' missing element gives Nothing.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckvalidityForTDAsync(ByVal Key() As Byte)
            Me.CheckvalidityForTDAsync(Key, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckvalidityForTDAsync(ByVal Key() As Byte, ByVal userState As Object)
            If (Me.CheckvalidityForTDOperationCompleted Is Nothing) Then
                Me.CheckvalidityForTDOperationCompleted = AddressOf Me.RaiseCheckvalidityForTDCompleted
            End If
            ' The Key array is referenced by the argument array until it is serialized, so
            ' changing its bytes right after this call can alter what is sent.
            Me.InvokeAsync("CheckvalidityForTD", New Object() {Key}, Me.CheckvalidityForTDOperationCompleted, userState)
        End Sub
        
        Private Sub RaiseCheckvalidityForTDCompleted(ByVal arg As Object)
            If (Not (Me.CheckvalidityForTDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckvalidityForTDCompleted(Me, New CheckvalidityForTDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/updatevalidityForTD", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function updatevalidityForTD(ByVal pNO As String, ByVal AssName As String) As Object
            ' pNO and AssName go as two string elements in that order; swapping the arguments
            ' would still serialize without error but send the wrong values.
            Dim results() As Object = Me.Invoke("updatevalidityForTD", New Object() {pNO, AssName})
            Return CType(results(0),Object)
        End Function
        
        '''<remarks/>
        Public Overloads Sub updatevalidityForTDAsync(ByVal pNO As String, ByVal AssName As String)
            Me.updatevalidityForTDAsync(pNO, AssName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub updatevalidityForTDAsync(ByVal pNO As String, ByVal AssName As String, ByVal userState As Object)
            If (Me.updatevalidityForTDOperationCompleted Is Nothing) Then
                ' The callback field uses the same lower-case spelling as the operation name.
                Me.updatevalidityForTDOperationCompleted = AddressOf Me.RaiseupdatevalidityForTDCompleted
            End If
            Me.InvokeAsync("updatevalidityForTD", New Object() {pNO, AssName}, Me.updatevalidityForTDOperationCompleted, userState)
        End Sub
        
        Private Sub RaiseupdatevalidityForTDCompleted(ByVal arg As Object)
            If (Not (Me.updatevalidityForTDCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent updatevalidityForTDCompleted(Me, New updatevalidityForTDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Checkvalidity", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Checkvalidity(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal Key() As Byte) As Object
            ' Takes a base64Binary Key like CheckvalidityForTD, but its reply is untyped Object
            ' rather than a Byte() array.
            Dim results() As Object = Me.Invoke("Checkvalidity", New Object() {Key})
            Return CType(results(0),Object)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckvalidityAsync(ByVal Key() As Byte)
            Me.CheckvalidityAsync(Key, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckvalidityAsync(ByVal Key() As Byte, ByVal userState As Object)
            If (Me.CheckvalidityOperationCompleted Is Nothing) Then
                Me.CheckvalidityOperationCompleted = AddressOf Me.RaiseCheckvalidityCompleted
            End If
            ' Reuses the cached Checkvalidity callback; the base class calls it once per request,
            ' whether it succeeded, failed or was cancelled.
            Me.InvokeAsync("Checkvalidity", New Object() {Key}, Me.CheckvalidityOperationCompleted, userState)
        End Sub
        
        Private Sub RaiseCheckvalidityCompleted(ByVal arg As Object)
            If (Not (Me.CheckvalidityCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckvalidityCompleted(Me, New CheckvalidityCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckSrv", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckSrv(ByVal Key As String) As String
            ' Sends one Key string and blocks until the String reply or a SoapException arrives.
            Dim results() As Object = Me.Invoke("CheckSrv", New Object() {Key})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckSrvAsync(ByVal Key As String)
            Me.CheckSrvAsync(Key, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckSrvAsync(ByVal Key As String, ByVal userState As Object)
            If (Me.CheckSrvOperationCompleted Is Nothing) Then
                Me.CheckSrvOperationCompleted = AddressOf Me.RaiseCheckSrvCompleted
            End If
            ' Request name and callback both belong to CheckSrv; handlers attach to
            ' CheckSrvCompleted to get the String result.
            Me.InvokeAsync("CheckSrv", New Object() {Key}, Me.CheckSrvOperationCompleted, userState)
        End Sub
        
        Private Sub RaiseCheckSrvCompleted(ByVal arg As Object)
            If (Not (Me.CheckSrvCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckSrvCompleted(Me, New CheckSrvCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckSrvGen", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckSrvGen(ByVal Key As String) As String
            ' Calls the server operation CheckSrvGen with one Key string and blocks until the
            ' reply, a fault or Timeout; a Nothing reply is returned as Nothing.
            Dim results() As Object = Me.Invoke("CheckSrvGen", New Object() {Key})
            Return CType(results(0),String)
        End Function
        
    End Class
    
End Namespace
