' Calls a SOAP web service over HTTP to queue and send mail, look up a client, record feedback,
' read SMS balances, send bulk and pending SMS, count pending SMS and activate a sender name, with
' each operation offered as a blocking call and as an asynchronous call. A blocking method packs
' its arguments into an object array in declared order and passes it with the operation name to
' the inherited Invoke, casting element 0 of the reply when the operation returns a value. Each
' asynchronous pair funnels into one overload that builds its completion callback on first use and
' hands it to InvokeAsync. When the call ends, the matching private completion method unpacks the
' InvokeCompletedEventArgs and raises the handler held in one of the fields below, passing the
' error, cancel flag and user state, plus the raw results for operations that return a value. The
' per-instance state shared by these methods is that set of handler fields and the cached
' callbacks.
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
        ''' Handler delegates read by the private completion methods, one field per operation. When
        ''' a field is Nothing at the moment a call finishes, that completion is dropped without
        ''' notice, so a caller must assign the handler before the call can complete.
        ''' </summary>
        Private _sendAllMailCompleted As SendAllMailCompletedEventHandler
        
        Private _sendAllMailWithTableCompleted As SendAllMail_WithTableCompletedEventHandler
        
        Private _addAllMailsCompleted As AddAllMailsCompletedEventHandler
        
        Private _getClientCompleted2 As getClientCompletedEventHandler
        
        Private _insertBVATFeedBackCompleted As InsertbVATFeedBackCompletedEventHandler
        
        Private _insertDemoFeedbackCompleted As InsertDemoFeedbackCompletedEventHandler
        
        Private _getBalanceSMSCompleted2 As getBalanceSMSCompletedEventHandler
        
        Private _newGetBalanceSMSCompleted As newgetBalanceSMSCompletedEventHandler
        
        Private _sendBulkSMSWithoutDeleteCompleted As SendBulkSMSWithoutDeleteCompletedEventHandler
        
        ''' <summary>
        ''' Unlike the other handler fields this one ends in Handler. The completion method for
        ''' SendBulkSMSWithoutDeletenew reads this exact name, so a rename has to be made in both
        ''' places.
        ''' </summary>
        Private _sendBulkSMSWithoutDeleteNewCompletedHandler As SendBulkSMSWithoutDeletenewCompletedEventHandler
        
        Private _activateSenderIDCompleted As ActivateSenderIDCompletedEventHandler
        
        Private _sendBulkSMSCompleted As SendBulkSMSCompletedEventHandler
        
        Private _sendPendingSMSNewCompleted As SendPendingSMSNewCompletedEventHandler
        
        Private _sendPendingSMSCompleted As SendPendingSMSCompletedEventHandler
        
        Private _getPendingSMSCompleted As GetPendingSMSCompletedEventHandler
        
        ''' <summary>
        ''' Completion bridge for _sendAllMailCompleted. The arg is the InvokeCompletedEventArgs
        ''' object that the base class hands to the callback given to InvokeAsync. The outer test
        ''' skips the cast entirely when nobody is listening.
        ''' </summary>
        Private Sub OnSendAllMailCompleted(ByVal arg As Object)
            If (Not (Me._sendAllMailCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The field is copied into a local before the second test. If another thread
                ' clears the field between the check and the call, the local still holds the
                ' delegate, so Invoke never runs on Nothing.
                Dim handler As SendAllMailCompletedEventHandler = Me._sendAllMailCompleted
                If (Not (handler) Is Nothing) Then
                    ' Only Error, Cancelled and UserState are forwarded. A failed call, for
                    ' example one that ends in a SOAP fault, does not throw here; it reaches the
                    ' handler through Error, so handlers must test Error before assuming success.
                    handler.Invoke(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendAllMail_WithTable", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SendAllMail_WithTable(ByVal strProductID As Double, ByVal strStartSl As Double, ByVal strToSl As Double, ByVal FromField As String, ByVal Subject As String, ByVal Body As String, ByVal UserName As String)
            ' The base class serializes this array against this method's parameters by position,
            ' so the element order must stay identical to the parameter list. The three numeric
            ' arguments go out as Double, so a range of 1 to 500 is sent as 1.0 and 500.0.
            Me.Invoke("SendAllMail_WithTable", New Object() {strProductID, strStartSl, strToSl, FromField, Subject, Body, UserName})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendAllMail_WithTableAsync(ByVal strProductID As Double, ByVal strStartSl As Double, ByVal strToSl As Double, ByVal FromField As String, ByVal Subject As String, ByVal Body As String, ByVal UserName As String)
            ' Passing Nothing as userState means all calls through this overload share one state
            ' key. The base class refuses a second call with the same key while the first is still
            ' outstanding, so overlapping calls need the longer overload with distinct state
            ' objects.
            Me.SendAllMail_WithTableAsync(strProductID, strStartSl, strToSl, FromField, Subject, Body, UserName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendAllMail_WithTableAsync(ByVal strProductID As Double, ByVal strStartSl As Double, ByVal strToSl As Double, ByVal FromField As String, ByVal Subject As String, ByVal Body As String, ByVal UserName As String, ByVal userState As Object)
            ' The delegate is created once per instance and then reused by every later call, so
            ' repeated asynchronous sends do not allocate a new callback each time.
            If (Me._sendAllMailWithTableCallback Is Nothing) Then
                Me._sendAllMailWithTableCallback = AddressOf Me.OnSendAllMailWithTableCompleted
            End If
            ' InvokeAsync returns at once. The outcome arrives only through the callback, which
            ' raises _sendAllMailWithTableCompleted with userState echoed back, so a caller can
            ' match each completion to its request or cancel it through the base class by that
            ' same state.
            Me.InvokeAsync("SendAllMail_WithTable", New Object() {strProductID, strStartSl, strToSl, FromField, Subject, Body, UserName}, Me._sendAllMailWithTableCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion bridge for SendAllMail_WithTable. It follows the same check, copy and invoke
        ''' sequence as OnSendAllMailCompleted, but it raises the handler typed for the table
        ''' variant.
        ''' </summary>
        Private Sub OnSendAllMailWithTableCompleted(ByVal arg As Object)
            If (Not (Me._sendAllMailWithTableCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As SendAllMail_WithTableCompletedEventHandler = Me._sendAllMailWithTableCompleted
                If (Not (handler) Is Nothing) Then
                    ' The operation returns nothing, so plain AsyncCompletedEventArgs is enough
                    ' and invokeArgs.Results is not passed on.
                    handler.Invoke(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddAllMails", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub AddAllMails(ByVal alist_Emails As String, ByVal ProductID As Double)
            ' alist_Emails is a single String, so any list of addresses must already be combined
            ' by the caller into the form the service expects. ProductID is sent as a Double.
            Me.Invoke("AddAllMails", New Object() {alist_Emails, ProductID})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddAllMailsAsync(ByVal alist_Emails As String, ByVal ProductID As Double)
            ' Delegates with userState Nothing, which carries the same one-outstanding-call limit
            ' described for the mail overloads above.
            Me.AddAllMailsAsync(alist_Emails, ProductID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddAllMailsAsync(ByVal alist_Emails As String, ByVal ProductID As Double, ByVal userState As Object)
            ' The callback is built lazily on the first asynchronous AddAllMails call and then
            ' reused by every later call.
            If (Me._addAllMailsCallback Is Nothing) Then
                Me._addAllMailsCallback = AddressOf Me.OnAddAllMailsCompleted
            End If
            ' Arguments are packed in the same order as the blocking AddAllMails. Any change to
            ' one array must be mirrored in the other, or the two paths will send different
            ' requests.
            Me.InvokeAsync("AddAllMails", New Object() {alist_Emails, ProductID}, Me._addAllMailsCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Raises _addAllMailsCompleted only when a handler is attached. Like the other void
        ''' operations, it reports only success, failure or cancellation.
        ''' </summary>
        Private Sub OnAddAllMailsCompleted(ByVal arg As Object)
            If (Not (Me._addAllMailsCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As AddAllMailsCompletedEventHandler = Me._addAllMailsCompleted
                If (Not (handler) Is Nothing) Then
                    handler.Invoke(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getClient", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getClient(ByVal CDKEY As String, ByVal publicToken As String) As String
            ' Invoke returns the deserialized reply elements as an object array. For this
            ' operation, element 0 holds the return value. A fault from the service is thrown from
            ' Invoke, so this line never sees a partial result.
            Dim results() As Object = Me.Invoke("getClient", New Object() {CDKEY, publicToken})
            ' CType of Nothing to String yields Nothing rather than throwing, so callers should be
            ' ready for Nothing when the reply element is empty or absent.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getClientAsync(ByVal CDKEY As String, ByVal publicToken As String)
            ' Convenience overload with no user state; see the note on shared state keys for
            ' concurrent calls.
            Me.getClientAsync(CDKEY, publicToken, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getClientAsync(ByVal CDKEY As String, ByVal publicToken As String, ByVal userState As Object)
            ' Caches the callback that routes completion into OnGetClientCompleted.
            If (Me._getClientCallback Is Nothing) Then
                Me._getClientCallback = AddressOf Me.OnGetClientCompleted
            End If
            ' CDKEY and publicToken are sent in this order, matching the blocking getClient.
            Me.InvokeAsync("getClient", New Object() {CDKEY, publicToken}, Me._getClientCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the handler in _getClientCompleted2. This operation returns a value, so the event
        ''' args it builds also carry the results.
        ''' </summary>
        Private Sub OnGetClientCompleted(ByVal arg As Object)
            If (Not (Me._getClientCompleted2) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As getClientCompletedEventHandler = Me._getClientCompleted2
                If (Not (handler) Is Nothing) Then
                    ' invokeArgs.Results is passed through unchanged, so
                    ' getClientCompletedEventArgs receives the same object array that the blocking
                    ' path indexes at element 0.
                    handler.Invoke(Me, New getClientCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertbVATFeedBack", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub InsertbVATFeedBack(ByVal Name As String, ByVal CompanyName As String, ByVal Address As String, ByVal Phone As String, ByVal Mobile As String, ByVal Email As String)
            ' Six strings sent by position. Swapping, for example, Phone and Mobile here would
            ' silently store each value in the other's slot on the service side.
            Me.Invoke("InsertbVATFeedBack", New Object() {Name, CompanyName, Address, Phone, Mobile, Email})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertbVATFeedBackAsync(ByVal Name As String, ByVal CompanyName As String, ByVal Address As String, ByVal Phone As String, ByVal Mobile As String, ByVal Email As String)
            ' Forwards with Nothing as userState to the full overload.
            Me.InsertbVATFeedBackAsync(Name, CompanyName, Address, Phone, Mobile, Email, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertbVATFeedBackAsync(ByVal Name As String, ByVal CompanyName As String, ByVal Address As String, ByVal Phone As String, ByVal Mobile As String, ByVal Email As String, ByVal userState As Object)
            ' Lazy, one-time creation of the completion callback for InsertbVATFeedBack.
            If (Me._insertBVATFeedBackCallback Is Nothing) Then
                Me._insertBVATFeedBackCallback = AddressOf Me.OnInsertbVATFeedBackCompleted
            End If
            ' The array must match the blocking call's order so that both paths produce the same
            ' SOAP body.
            Me.InvokeAsync("InsertbVATFeedBack", New Object() {Name, CompanyName, Address, Phone, Mobile, Email}, Me._insertBVATFeedBackCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Void operation, so only error, cancel and state information reach
        ''' _insertBVATFeedBackCompleted.
        ''' </summary>
        Private Sub OnInsertbVATFeedBackCompleted(ByVal arg As Object)
            If (Not (Me._insertBVATFeedBackCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As InsertbVATFeedBackCompletedEventHandler = Me._insertBVATFeedBackCompleted
                If (Not (handler) Is Nothing) Then
                    handler.Invoke(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/InsertDemoFeedback", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub InsertDemoFeedback(ByVal ContactPerson As String, ByVal CompanyName As String, ByVal Address As String, ByVal Phone As String, ByVal Mobile As String, ByVal Email As String, ByVal Product As String, ByVal ExistingCustomer As Double, ByVal ExecutiveName As String, ByVal DemoFor As String)
            ' Ten values in declared order. ExistingCustomer is a Double, not a Boolean, so
            ' whatever it records is sent to the service as a number.
            Me.Invoke("InsertDemoFeedback", New Object() {ContactPerson, CompanyName, Address, Phone, Mobile, Email, Product, ExistingCustomer, ExecutiveName, DemoFor})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertDemoFeedbackAsync(ByVal ContactPerson As String, ByVal CompanyName As String, ByVal Address As String, ByVal Phone As String, ByVal Mobile As String, ByVal Email As String, ByVal Product As String, ByVal ExistingCustomer As Double, ByVal ExecutiveName As String, ByVal DemoFor As String)
            ' Forwards with Nothing as userState to the overload that starts the call.
            Me.InsertDemoFeedbackAsync(ContactPerson, CompanyName, Address, Phone, Mobile, Email, Product, ExistingCustomer, ExecutiveName, DemoFor, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub InsertDemoFeedbackAsync(ByVal ContactPerson As String, ByVal CompanyName As String, ByVal Address As String, ByVal Phone As String, ByVal Mobile As String, ByVal Email As String, ByVal Product As String, ByVal ExistingCustomer As Double, ByVal ExecutiveName As String, ByVal DemoFor As String, ByVal userState As Object)
            ' Builds the callback once; later calls reuse the cached delegate.
            If (Me._insertDemoFeedbackCallback Is Nothing) Then
                Me._insertDemoFeedbackCallback = AddressOf Me.OnInsertDemoFeedbackCompleted
            End If
            ' The argument list duplicates the blocking call. Keep both arrays in step when
            ' parameters change.
            Me.InvokeAsync("InsertDemoFeedback", New Object() {ContactPerson, CompanyName, Address, Phone, Mobile, Email, Product, ExistingCustomer, ExecutiveName, DemoFor}, Me._insertDemoFeedbackCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Raises _insertDemoFeedbackCompleted with plain AsyncCompletedEventArgs, since the
        ''' operation has no return value.
        ''' </summary>
        Private Sub OnInsertDemoFeedbackCompleted(ByVal arg As Object)
            If (Not (Me._insertDemoFeedbackCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As InsertDemoFeedbackCompletedEventHandler = Me._insertDemoFeedbackCompleted
                If (Not (handler) Is Nothing) Then
                    handler.Invoke(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getBalanceSMS", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getBalanceSMS(ByVal CompanyID As Short) As Double
            ' CompanyID is a Short, so only -32768 to 32767 can be sent. With Option Strict Off,
            ' passing an Integer such as 40000 compiles, but the implicit narrowing throws
            ' OverflowException before any request is made.
            Dim results() As Object = Me.Invoke("getBalanceSMS", New Object() {CompanyID})
            ' Element 0 is the Double returned by the service. The serializer has already read it
            ' as the declared return type, so the cast does not convert text.
            Return CType(results(0),Double)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getBalanceSMSAsync(ByVal CompanyID As Short)
            ' Forwards with Nothing as userState to the full overload.
            Me.getBalanceSMSAsync(CompanyID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getBalanceSMSAsync(ByVal CompanyID As Short, ByVal userState As Object)
            ' Caches the callback for getBalanceSMS completions.
            If (Me._getBalanceSMSCallback Is Nothing) Then
                Me._getBalanceSMSCallback = AddressOf Me.OnGetBalanceSMSCompleted
            End If
            ' A single-element array holding CompanyID.
            Me.InvokeAsync("getBalanceSMS", New Object() {CompanyID}, Me._getBalanceSMSCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the handler in _getBalanceSMSCompleted2 with typed args, so the handler can read
        ''' the Double balance without indexing the array itself.
        ''' </summary>
        Private Sub OnGetBalanceSMSCompleted(ByVal arg As Object)
            If (Not (Me._getBalanceSMSCompleted2) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As getBalanceSMSCompletedEventHandler = Me._getBalanceSMSCompleted2
                If (Not (handler) Is Nothing) Then
                    ' Results is forwarded as the raw object array; the typed args class is what
                    ' extracts the balance from it.
                    handler.Invoke(Me, New getBalanceSMSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/newgetBalanceSMS", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function newgetBalanceSMS(ByVal CompanyID As Short, ByVal Place As Short) As Double
            ' Same as getBalanceSMS, but with a second Short, Place, sent after CompanyID. Both
            ' values are bound to the -32768 to 32767 range of Short.
            Dim results() As Object = Me.Invoke("newgetBalanceSMS", New Object() {CompanyID, Place})
            Return CType(results(0),Double)
        End Function
        
        '''<remarks/>
        Public Overloads Sub newgetBalanceSMSAsync(ByVal CompanyID As Short, ByVal Place As Short)
            ' Forwards with Nothing as userState to the full overload.
            Me.newgetBalanceSMSAsync(CompanyID, Place, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub newgetBalanceSMSAsync(ByVal CompanyID As Short, ByVal Place As Short, ByVal userState As Object)
            ' Lazy creation of the callback for newgetBalanceSMS, held separately from the
            ' getBalanceSMS callback so the two completions cannot cross.
            If (Me._newGetBalanceSMSCallback Is Nothing) Then
                Me._newGetBalanceSMSCallback = AddressOf Me.OnNewgetBalanceSMSCompleted
            End If
            ' CompanyID and Place must stay in this order to match the blocking newgetBalanceSMS.
            Me.InvokeAsync("newgetBalanceSMS", New Object() {CompanyID, Place}, Me._newGetBalanceSMSCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Raises _newGetBalanceSMSCompleted with newgetBalanceSMSCompletedEventArgs, which carries
        ''' the returned Double in Results.
        ''' </summary>
        Private Sub OnNewgetBalanceSMSCompleted(ByVal arg As Object)
            If (Not (Me._newGetBalanceSMSCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As newgetBalanceSMSCompletedEventHandler = Me._newGetBalanceSMSCompleted
                If (Not (handler) Is Nothing) Then
                    handler.Invoke(Me, New newgetBalanceSMSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendBulkSMSWithoutDelete", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SendBulkSMSWithoutDelete(ByVal CompanyID As Short, ByVal MobileDetail As String, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String)
            ' Seven values in declared order, with MobileDetail passed as a plain String. On the
            ' client side this call differs from SendBulkSMS only in the operation name, so the
            ' two must be told apart by name alone.
            Me.Invoke("SendBulkSMSWithoutDelete", New Object() {CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendBulkSMSWithoutDeleteAsync(ByVal CompanyID As Short, ByVal MobileDetail As String, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String)
            ' Forwards with Nothing as userState to the full overload.
            Me.SendBulkSMSWithoutDeleteAsync(CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendBulkSMSWithoutDeleteAsync(ByVal CompanyID As Short, ByVal MobileDetail As String, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String, ByVal userState As Object)
            ' Builds the callback once for this operation and reuses it afterwards.
            If (Me._sendBulkSMSWithoutDeleteCallback Is Nothing) Then
                Me._sendBulkSMSWithoutDeleteCallback = AddressOf Me.OnSendBulkSMSWithoutDeleteCompleted
            End If
            ' The argument order mirrors the blocking SendBulkSMSWithoutDelete exactly.
            Me.InvokeAsync("SendBulkSMSWithoutDelete", New Object() {CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation}, Me._sendBulkSMSWithoutDeleteCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Void operation; only error, cancellation and user state reach
        ''' _sendBulkSMSWithoutDeleteCompleted.
        ''' </summary>
        Private Sub OnSendBulkSMSWithoutDeleteCompleted(ByVal arg As Object)
            If (Not (Me._sendBulkSMSWithoutDeleteCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As SendBulkSMSWithoutDeleteCompletedEventHandler = Me._sendBulkSMSWithoutDeleteCompleted
                If (Not (handler) Is Nothing) Then
                    handler.Invoke(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendBulkSMSWithoutDeletenew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SendBulkSMSWithoutDeletenew(ByVal CompanyID As Short, ByVal MobileDetail As SMSDetail, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String)
            ' Here MobileDetail is an SMSDetail object, not a string. The XML serializer writes it
            ' from its public members into the request, so changing that type changes what is
            ' sent.
            Me.Invoke("SendBulkSMSWithoutDeletenew", New Object() {CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendBulkSMSWithoutDeletenewAsync(ByVal CompanyID As Short, ByVal MobileDetail As SMSDetail, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String)
            ' Forwards with Nothing as userState to the full overload.
            Me.SendBulkSMSWithoutDeletenewAsync(CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendBulkSMSWithoutDeletenewAsync(ByVal CompanyID As Short, ByVal MobileDetail As SMSDetail, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String, ByVal userState As Object)
            ' Lazy creation of the callback that routes into
            ' OnSendBulkSMSWithoutDeletenewCompleted.
            If (Me._sendBulkSMSWithoutDeletenewCallback Is Nothing) Then
                Me._sendBulkSMSWithoutDeletenewCallback = AddressOf Me.OnSendBulkSMSWithoutDeletenewCompleted
            End If
            ' The SMSDetail instance is serialized when the request is built, not at this line.
            ' Changing the object before then can alter what is sent.
            Me.InvokeAsync("SendBulkSMSWithoutDeletenew", New Object() {CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation}, Me._sendBulkSMSWithoutDeletenewCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Reads _sendBulkSMSWithoutDeleteNewCompletedHandler, the one handler field whose name
        ''' ends differently from the rest.
        ''' </summary>
        Private Sub OnSendBulkSMSWithoutDeletenewCompleted(ByVal arg As Object)
            If (Not (Me._sendBulkSMSWithoutDeleteNewCompletedHandler) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As SendBulkSMSWithoutDeletenewCompletedEventHandler = Me._sendBulkSMSWithoutDeleteNewCompletedHandler
                If (Not (handler) Is Nothing) Then
                    handler.Invoke(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ActivateSenderID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ActivateSenderID(ByVal SenderName As String) As String
            ' The single SenderName argument goes out by name. Element 0 of the reply is the
            ' String the service returns, cast and handed back.
            Dim results() As Object = Me.Invoke("ActivateSenderID", New Object() {SenderName})
            ' As with getClient, an empty reply element becomes Nothing rather than an empty
            ' string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ActivateSenderIDAsync(ByVal SenderName As String)
            ' Forwards with Nothing as userState to the full overload.
            Me.ActivateSenderIDAsync(SenderName, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ActivateSenderIDAsync(ByVal SenderName As String, ByVal userState As Object)
            ' Caches the ActivateSenderID completion callback on first use.
            If (Me._activateSenderIDCallback Is Nothing) Then
                Me._activateSenderIDCallback = AddressOf Me.OnActivateSenderIDCompleted
            End If
            Me.InvokeAsync("ActivateSenderID", New Object() {SenderName}, Me._activateSenderIDCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Raises _activateSenderIDCompleted with ActivateSenderIDCompletedEventArgs, so the
        ''' returned String travels in Results.
        ''' </summary>
        Private Sub OnActivateSenderIDCompleted(ByVal arg As Object)
            If (Not (Me._activateSenderIDCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As ActivateSenderIDCompletedEventHandler = Me._activateSenderIDCompleted
                If (Not (handler) Is Nothing) Then
                    handler.Invoke(Me, New ActivateSenderIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendBulkSMS", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SendBulkSMS(ByVal CompanyID As Short, ByVal MobileDetail As String, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String)
            ' Same parameter list and order as SendBulkSMSWithoutDelete; only the operation name
            ' and SOAP action differ.
            Me.Invoke("SendBulkSMS", New Object() {CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendBulkSMSAsync(ByVal CompanyID As Short, ByVal MobileDetail As String, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String)
            ' Forwards with Nothing as userState to the full overload.
            Me.SendBulkSMSAsync(CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendBulkSMSAsync(ByVal CompanyID As Short, ByVal MobileDetail As String, ByVal AdminId As Double, ByVal TextMsg As String, ByVal sender As String, ByVal RelianceSenderNo As String, ByVal Salutation As String, ByVal userState As Object)
            ' One-time creation of the SendBulkSMS callback.
            If (Me._sendBulkSMSCallback Is Nothing) Then
                Me._sendBulkSMSCallback = AddressOf Me.OnSendBulkSMSCompleted
            End If
            ' The argument array must match the blocking SendBulkSMS order, or the asynchronous
            ' path would misplace values.
            Me.InvokeAsync("SendBulkSMS", New Object() {CompanyID, MobileDetail, AdminId, TextMsg, sender, RelianceSenderNo, Salutation}, Me._sendBulkSMSCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Void operation, so no result reaches _sendBulkSMSCompleted; success is shown only by
        ''' Error being Nothing.
        ''' </summary>
        Private Sub OnSendBulkSMSCompleted(ByVal arg As Object)
            If (Not (Me._sendBulkSMSCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As SendBulkSMSCompletedEventHandler = Me._sendBulkSMSCompleted
                If (Not (handler) Is Nothing) Then
                    handler.Invoke(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendPendingSMSNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SendPendingSMSNew(ByVal CompanyID As Short, ByVal Place As Short)
            ' Takes Place in addition to CompanyID, whereas SendPendingSMS takes CompanyID alone.
            ' The two are separate operations, not overloads of one.
            Me.Invoke("SendPendingSMSNew", New Object() {CompanyID, Place})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendPendingSMSNewAsync(ByVal CompanyID As Short, ByVal Place As Short)
            ' Forwards with Nothing as userState to the full overload.
            Me.SendPendingSMSNewAsync(CompanyID, Place, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendPendingSMSNewAsync(ByVal CompanyID As Short, ByVal Place As Short, ByVal userState As Object)
            ' Lazy callback creation for SendPendingSMSNew.
            If (Me._sendPendingSMSNewCallback Is Nothing) Then
                Me._sendPendingSMSNewCallback = AddressOf Me.OnSendPendingSMSNewCompleted
            End If
            ' CompanyID first, then Place, matching the blocking call.
            Me.InvokeAsync("SendPendingSMSNew", New Object() {CompanyID, Place}, Me._sendPendingSMSNewCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Raises _sendPendingSMSNewCompleted with plain completion info.
        ''' </summary>
        Private Sub OnSendPendingSMSNewCompleted(ByVal arg As Object)
            If (Not (Me._sendPendingSMSNewCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As SendPendingSMSNewCompletedEventHandler = Me._sendPendingSMSNewCompleted
                If (Not (handler) Is Nothing) Then
                    handler.Invoke(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendPendingSMS", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SendPendingSMS(ByVal CompanyID As Short)
            ' Sends only CompanyID under the SendPendingSMS operation name and waits for the reply
            ' without reading a result.
            Me.Invoke("SendPendingSMS", New Object() {CompanyID})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendPendingSMSAsync(ByVal CompanyID As Short)
            ' Forwards with Nothing as userState to the full overload.
            Me.SendPendingSMSAsync(CompanyID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendPendingSMSAsync(ByVal CompanyID As Short, ByVal userState As Object)
            ' Builds the SendPendingSMS callback once and reuses it.
            If (Me._sendPendingSMSCallback Is Nothing) Then
                Me._sendPendingSMSCallback = AddressOf Me.OnSendPendingSMSCompleted
            End If
            Me.InvokeAsync("SendPendingSMS", New Object() {CompanyID}, Me._sendPendingSMSCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Raises _sendPendingSMSCompleted; a fault from the service appears as Error, not as an
        ''' exception on this thread.
        ''' </summary>
        Private Sub OnSendPendingSMSCompleted(ByVal arg As Object)
            If (Not (Me._sendPendingSMSCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As SendPendingSMSCompletedEventHandler = Me._sendPendingSMSCompleted
                If (Not (handler) Is Nothing) Then
                    handler.Invoke(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPendingSMS", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPendingSMS(ByVal CompanyID As Decimal) As Short
            ' CompanyID is Decimal here, while the other operations take Short. A Short variable
            ' widens into it implicitly, but a fractional value such as 3.5 would be sent as it
            ' stands.
            Dim results() As Object = Me.Invoke("GetPendingSMS", New Object() {CompanyID})
            ' The reply element is deserialized as the declared Short return type, so element 0 is
            ' cast directly with no numeric conversion.
            Return CType(results(0),Short)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPendingSMSAsync(ByVal CompanyID As Decimal)
            ' Forwards with Nothing as userState to the full overload.
            Me.GetPendingSMSAsync(CompanyID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPendingSMSAsync(ByVal CompanyID As Decimal, ByVal userState As Object)
            ' Lazy creation of the GetPendingSMS callback.
            If (Me._getPendingSMSCallback Is Nothing) Then
                Me._getPendingSMSCallback = AddressOf Me.OnGetPendingSMSCompleted
            End If
            ' The Decimal CompanyID is boxed into the array as it stands.
            Me.InvokeAsync("GetPendingSMS", New Object() {CompanyID}, Me._getPendingSMSCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Raises _getPendingSMSCompleted with GetPendingSMSCompletedEventArgs, passing Results so
        ''' the handler can read the Short count.
        ''' </summary>
        Private Sub OnGetPendingSMSCompleted(ByVal arg As Object)
            If (Not (Me._getPendingSMSCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As GetPendingSMSCompletedEventHandler = Me._getPendingSMSCompleted
                If (Not (handler) Is Nothing) Then
                    handler.Invoke(Me, New GetPendingSMSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
    End Class
    
End Namespace
