' Calls a remote SOAP web service on behalf of the caller, one operation at a time, with the same
' shape for every operation. Each operation has a blocking method that hands its arguments to
' Invoke and casts element 0 of the returned array, plus two async overloads that start
' InvokeAsync and return at once. When an async call finishes, the base class calls a private
' completion method, which wraps the base class's InvokeCompletedEventArgs in the operation's own
' completed-event args and raises that operation's event. Each operation caches its completion
' delegate in a field of its own on first use and reuses it for later calls. Every request carries
' the header held by the AuthHeaderValue member at the moment of the call.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.lansavia.www
    
    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The SoapHeader attribute serializes the current value of AuthHeaderValue into this
        ''' request's SOAP header; the document-literal, wrapped binding puts the arguments inside
        ''' an element named after the operation, with one child element per parameter named after
        ''' it, so renaming domainname would change what the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMaildomaindetail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMaildomaindetail(ByVal domainname As String) As System.Data.DataSet
            ' Invoke finds the operation by this method name, serializes the array elements as the
            ' wrapped parameters by position, sends the request and blocks until the reply is
            ' parsed; a SOAP fault from the service comes back as an exception thrown here, not as
            ' a return value.
            Dim results() As Object = Me.Invoke("GetMaildomaindetail", New Object() {domainname})
            ' The operation's return value is always element 0 of the results array; a null reply
            ' casts to Nothing, and a value the serializer did not turn into a DataSet makes the
            ' cast throw.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so completions of several calls started through this
        ''' overload cannot be told apart by their state.
        ''' </summary>
        Public Overloads Sub GetMaildomaindetailAsync(ByVal domainname As String)
            Me.GetMaildomaindetailAsync(domainname, Nothing)
        End Sub
        
        Public Overloads Sub GetMaildomaindetailAsync(ByVal domainname As String, ByVal userState As Object)
            ' The delegate is created on the first async call and kept, so every
            ' GetMaildomaindetail completion goes through the same private method.
            If (Me._completedCallback048 Is Nothing) Then
                Me._completedCallback048 = AddressOf Me.OnGetMaildomaindetailOperationCompleted
            End If
            ' Returns before the reply arrives; on completion the cached delegate receives an
            ' InvokeCompletedEventArgs holding the results, any error, the cancelled flag and the
            ' userState given here.
            Me.InvokeAsync("GetMaildomaindetail", New Object() {domainname}, Me._completedCallback048, userState)
        End Sub
        
        Private Sub OnGetMaildomaindetailOperationCompleted(ByVal arg As Object)
            ' VB gives each event a hidden backing field named after it with an Event suffix; when
            ' it is Nothing no handler is attached, so the args are not built and the result is
            ' discarded.
            If (Not (Me.GetMaildomaindetailCompletedEvent) Is Nothing) Then
                ' The base class passes an InvokeCompletedEventArgs to the callback registered
                ' through InvokeAsync, which is why the Object argument is narrowed without a type
                ' check.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is forwarded together with Error, Cancelled and
                ' UserState, so a handler gets back the userState that was passed to
                ' GetMaildomaindetailAsync.
                RaiseEvent GetMaildomaindetailCompleted(Me, New GetMaildomaindetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends two wrapped elements named id and pwd; the serializer pairs values with parameters
        ''' by position, so the order of the array passed to Invoke must match the parameter order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetPassKey", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetPassKey(ByVal id As String, ByVal pwd As String) As Integer
            Dim results() As Object = Me.Invoke("SetPassKey", New Object() {id, pwd})
            ' CType turns a Nothing result into 0 for Integer, so a zero here cannot be told apart
            ' from an empty return value.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Delegates to the three-argument overload with Nothing as userState.
        ''' </summary>
        Public Overloads Sub SetPassKeyAsync(ByVal id As String, ByVal pwd As String)
            Me.SetPassKeyAsync(id, pwd, Nothing)
        End Sub
        
        Public Overloads Sub SetPassKeyAsync(ByVal id As String, ByVal pwd As String, ByVal userState As Object)
            ' Same lazy caching as the other operations, but in this operation's own field, so the
            ' callbacks of different operations never mix.
            If (Me._completedCallback049 Is Nothing) Then
                Me._completedCallback049 = AddressOf Me.OnSetPassKeyOperationCompleted
            End If
            ' userState is tracked by the base class for the pending call and returned unchanged
            ' in SetPassKeyCompletedEventArgs, letting a caller match a completion to the request
            ' that started it.
            Me.InvokeAsync("SetPassKey", New Object() {id, pwd}, Me._completedCallback049, userState)
        End Sub
        
        Private Sub OnSetPassKeyOperationCompleted(ByVal arg As Object)
            ' Without a subscribed handler the outcome of the async SetPassKey call, including any
            ' error, is dropped silently.
            If (Not (Me.SetPassKeyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results still holds the Integer as element 0, because the same array that Invoke
                ' would have returned is passed on.
                RaiseEvent SetPassKeyCompleted(Me, New SetPassKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments, so only the auth header and an empty wrapper element are sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPassKeyNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPassKeyNew() As String
            ' New Object(-1) {} declares an upper bound of -1, which gives a zero-length array:
            ' zero parameters, not one Nothing parameter.
            Dim results() As Object = Me.Invoke("GetPassKeyNew", New Object(-1) {})
            ' A null string reply becomes Nothing; the cast does not turn it into an empty string.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetPassKeyNewAsync()
            Me.GetPassKeyNewAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Uses its own cached delegate, the same pattern as every other async overload here.
        ''' </summary>
        Public Overloads Sub GetPassKeyNewAsync(ByVal userState As Object)
            If (Me._completedCallback050 Is Nothing) Then
                Me._completedCallback050 = AddressOf Me.OnGetPassKeyNewOperationCompleted
            End If
            ' The empty argument array must match the blocking call's, or the request would not
            ' fit the operation's wrapped signature.
            Me.InvokeAsync("GetPassKeyNew", New Object(-1) {}, Me._completedCallback050, userState)
        End Sub
        
        Private Sub OnGetPassKeyNewOperationCompleted(ByVal arg As Object)
            ' Raises GetPassKeyNewCompleted only when a handler is attached.
            If (Not (Me.GetPassKeyNewCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPassKeyNewCompleted(Me, New GetPassKeyNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GetPassKey differs from GetPassKeyNew only by its operation name and SOAP action, so
        ''' what each returns is decided by the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPassKey", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPassKey() As String
            Dim results() As Object = Me.Invoke("GetPassKey", New Object(-1) {})
            ' Returns Nothing for a null reply, as in GetPassKeyNew.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetPassKeyAsync()
            Me.GetPassKeyAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback field and completion method are separate from GetPassKeyNew's, so a handler
        ''' on one event never sees the other operation's results.
        ''' </summary>
        Public Overloads Sub GetPassKeyAsync(ByVal userState As Object)
            If (Me._completedCallback051 Is Nothing) Then
                Me._completedCallback051 = AddressOf Me.OnGetPassKeyOperationCompleted
            End If
            Me.InvokeAsync("GetPassKey", New Object(-1) {}, Me._completedCallback051, userState)
        End Sub
        
        Private Sub OnGetPassKeyOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPassKeyCompletedEvent) Is Nothing) Then
                ' The cast relies on the base class passing InvokeCompletedEventArgs to this
                ' callback.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPassKeyCompleted(Me, New GetPassKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The parameter element is named CDKey exactly as written; XML names are case-sensitive,
        ''' so CheckCDKeyGST's CdKey and this CDKey must each keep the casing shown.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CdkeyBlock", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CdkeyBlock(ByVal CDKey As String) As String
            Dim results() As Object = Me.Invoke("CdkeyBlock", New Object() {CDKey})
            ' The string reply is passed through uncast beyond String; Nothing comes back for a
            ' null reply.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CdkeyBlockAsync(ByVal CDKey As String)
            Me.CdkeyBlockAsync(CDKey, Nothing)
        End Sub
        
        Public Overloads Sub CdkeyBlockAsync(ByVal CDKey As String, ByVal userState As Object)
            ' This field has a descriptive name instead of a numbered one but serves the same
            ' purpose: one cached delegate for CdkeyBlock completions.
            If (Me._cdkeyBlockCallback Is Nothing) Then
                Me._cdkeyBlockCallback = AddressOf Me.OnCdkeyBlockOperationCompleted
            End If
            Me.InvokeAsync("CdkeyBlock", New Object() {CDKey}, Me._cdkeyBlockCallback, userState)
        End Sub
        
        Private Sub OnCdkeyBlockOperationCompleted(ByVal arg As Object)
            If (Not (Me.CdkeyBlockCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds CdkeyBlockCompletedEventArgs from the base args, forwarding the caller's
                ' userState.
                RaiseEvent CdkeyBlockCompleted(Me, New CdkeyBlockCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The reply is typed as String, so any conversion of the value to a number is left to the
        ''' caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPublicPort", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPublicPort(ByVal CDKey As String) As String
            Dim results() As Object = Me.Invoke("GetPublicPort", New Object() {CDKey})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetPublicPortAsync(ByVal CDKey As String)
            Me.GetPublicPortAsync(CDKey, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts GetPublicPort without blocking; the CDKey value is sent in the same element as in
        ''' the blocking call.
        ''' </summary>
        Public Overloads Sub GetPublicPortAsync(ByVal CDKey As String, ByVal userState As Object)
            If (Me._completedCallback053 Is Nothing) Then
                Me._completedCallback053 = AddressOf Me.OnGetPublicPortOperationCompleted
            End If
            Me.InvokeAsync("GetPublicPort", New Object() {CDKey}, Me._completedCallback053, userState)
        End Sub
        
        Private Sub OnGetPublicPortOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPublicPortCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPublicPortCompleted(Me, New GetPublicPortCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends CDKey then PublicIP by position; the Integer reply becomes 0 if the return value
        ''' is Nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdatePublicIP", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdatePublicIP(ByVal CDKey As String, ByVal PublicIP As String) As Integer
            Dim results() As Object = Me.Invoke("UpdatePublicIP", New Object() {CDKey, PublicIP})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub UpdatePublicIPAsync(ByVal CDKey As String, ByVal PublicIP As String)
            Me.UpdatePublicIPAsync(CDKey, PublicIP, Nothing)
        End Sub
        
        Public Overloads Sub UpdatePublicIPAsync(ByVal CDKey As String, ByVal PublicIP As String, ByVal userState As Object)
            ' Lazily caches the UpdatePublicIP completion delegate on first use.
            If (Me._completedCallback054 Is Nothing) Then
                Me._completedCallback054 = AddressOf Me.OnUpdatePublicIPOperationCompleted
            End If
            Me.InvokeAsync("UpdatePublicIP", New Object() {CDKey, PublicIP}, Me._completedCallback054, userState)
        End Sub
        
        Private Sub OnUpdatePublicIPOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdatePublicIPCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdatePublicIPCompleted(Me, New UpdatePublicIPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The reply is Boolean; CType of Nothing gives False, so a missing value reads as False
        ''' here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CHKST", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CHKST() As Boolean
            Dim results() As Object = Me.Invoke("CHKST", New Object(-1) {})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub CHKSTAsync()
            Me.CHKSTAsync(Nothing)
        End Sub
        
        Public Overloads Sub CHKSTAsync(ByVal userState As Object)
            ' Cached delegate for CHKST completions, named descriptively like the CdkeyBlock one.
            If (Me._chkstCallback Is Nothing) Then
                Me._chkstCallback = AddressOf Me.OnChkstOperationCompleted
            End If
            Me.InvokeAsync("CHKST", New Object(-1) {}, Me._chkstCallback, userState)
        End Sub
        
        Private Sub OnChkstOperationCompleted(ByVal arg As Object)
            ' The event's backing field is tested before any args are built.
            If (Not (Me.CHKSTCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CHKSTCompleted(Me, New CHKSTCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one wrapped element named str and returns the service's string unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOG", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOG(ByVal str As String) As String
            Dim results() As Object = Me.Invoke("GetOG", New Object() {str})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetOGAsync(ByVal str As String)
            Me.GetOGAsync(str, Nothing)
        End Sub
        
        ''' <summary>
        ''' Passes str in a one-element array, the same shape as the blocking GetOG call.
        ''' </summary>
        Public Overloads Sub GetOGAsync(ByVal str As String, ByVal userState As Object)
            If (Me._completedCallback056 Is Nothing) Then
                Me._completedCallback056 = AddressOf Me.OnGetOGOperationCompleted
            End If
            Me.InvokeAsync("GetOG", New Object() {str}, Me._completedCallback056, userState)
        End Sub
        
        Private Sub OnGetOGOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetOGCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetOGCompleted(Me, New GetOGCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Boolean reply: as with CHKST, a Nothing return value becomes False after the cast.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckCDKeyGST", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckCDKeyGST(ByVal CdKey As String) As Boolean
            Dim results() As Object = Me.Invoke("CheckCDKeyGST", New Object() {CdKey})
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub CheckCDKeyGSTAsync(ByVal CdKey As String)
            Me.CheckCDKeyGSTAsync(CdKey, Nothing)
        End Sub
        
        Public Overloads Sub CheckCDKeyGSTAsync(ByVal CdKey As String, ByVal userState As Object)
            ' Caches the CheckCDKeyGST completion delegate in its own field.
            If (Me._checkCDKeyGSTCallback Is Nothing) Then
                Me._checkCDKeyGSTCallback = AddressOf Me.OnCheckCDKeyGSTOperationCompleted
            End If
            Me.InvokeAsync("CheckCDKeyGST", New Object() {CdKey}, Me._checkCDKeyGSTCallback, userState)
        End Sub
        
        Private Sub OnCheckCDKeyGSTOperationCompleted(ByVal arg As Object)
            If (Not (Me.CheckCDKeyGSTCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckCDKeyGSTCompleted(Me, New CheckCDKeyGSTCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The second parameter is named ToString, which shadows the inherited ToString method
        ''' inside this method, so ToString here means the string argument; it also becomes the
        ''' element name on the wire.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendMailwithAttachment", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendMailwithAttachment(ByVal From As String, ByVal ToString As String, ByVal Subject As String, ByVal Body As String) As String
            ' Four strings sent in the order From, ToString, Subject, Body; swapping two of them
            ' would go unnoticed by the compiler because all are strings.
            Dim results() As Object = Me.Invoke("SendMailwithAttachment", New Object() {From, ToString, Subject, Body})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SendMailwithAttachmentAsync(ByVal From As String, ByVal ToString As String, ByVal Subject As String, ByVal Body As String)
            Me.SendMailwithAttachmentAsync(From, ToString, Subject, Body, Nothing)
        End Sub
        
        ''' <summary>
        ''' The five-argument overload is the only one that sets the callback; the four-argument one
        ''' passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub SendMailwithAttachmentAsync(ByVal From As String, ByVal ToString As String, ByVal Subject As String, ByVal Body As String, ByVal userState As Object)
            If (Me._completedCallback058 Is Nothing) Then
                Me._completedCallback058 = AddressOf Me.OnSendMailwithAttachmentOperationCompleted
            End If
            Me.InvokeAsync("SendMailwithAttachment", New Object() {From, ToString, Subject, Body}, Me._completedCallback058, userState)
        End Sub
        
        Private Sub OnSendMailwithAttachmentOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendMailwithAttachmentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendMailwithAttachmentCompleted(Me, New SendMailwithAttachmentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes no arguments and returns a DataSet deserialized from the reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/BindPatchProductMaster", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BindPatchProductMaster() As System.Data.DataSet
            Dim results() As Object = Me.Invoke("BindPatchProductMaster", New Object(-1) {})
            ' A null reply becomes Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub BindPatchProductMasterAsync()
            Me.BindPatchProductMasterAsync(Nothing)
        End Sub
        
        Public Overloads Sub BindPatchProductMasterAsync(ByVal userState As Object)
            If (Me._bindPatchProductMasterCallback Is Nothing) Then
                Me._bindPatchProductMasterCallback = AddressOf Me.OnBindPatchProductMasterOperationCompleted
            End If
            ' Starts the call with an empty argument array and the lazily cached delegate.
            Me.InvokeAsync("BindPatchProductMaster", New Object(-1) {}, Me._bindPatchProductMasterCallback, userState)
        End Sub
        
        Private Sub OnBindPatchProductMasterOperationCompleted(ByVal arg As Object)
            If (Not (Me.BindPatchProductMasterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent BindPatchProductMasterCompleted(Me, New BindPatchProductMasterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same four string parameters and order as SendMailwithAttachment; only the operation name
        ''' differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendMail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SendMail(ByVal From As String, ByVal ToString As String, ByVal Subject As String, ByVal Body As String) As String
            Dim results() As Object = Me.Invoke("SendMail", New Object() {From, ToString, Subject, Body})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SendMailAsync(ByVal From As String, ByVal ToString As String, ByVal Subject As String, ByVal Body As String)
            Me.SendMailAsync(From, ToString, Subject, Body, Nothing)
        End Sub
        
        Public Overloads Sub SendMailAsync(ByVal From As String, ByVal ToString As String, ByVal Subject As String, ByVal Body As String, ByVal userState As Object)
            ' Cached delegate for SendMail completions, separate from the SendMailwithAttachment
            ' one.
            If (Me._completedCallback060 Is Nothing) Then
                Me._completedCallback060 = AddressOf Me.OnSendMailOperationCompleted
            End If
            Me.InvokeAsync("SendMail", New Object() {From, ToString, Subject, Body}, Me._completedCallback060, userState)
        End Sub
        
        Private Sub OnSendMailOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendMailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SendMailCompleted(Me, New SendMailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' mobile is a Decimal, so it travels as a number: an entered value such as 09876 is sent
        ''' as 9876, with the leading zero gone.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateSetupDownloadRequest", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSetupDownloadRequest(ByVal email As String, ByVal mobile As Decimal, ByVal proname As String) As Object
            Dim results() As Object = Me.Invoke("UpdateSetupDownloadRequest", New Object() {email, mobile, proname})
            ' Returns element 0 uncast, so its runtime type is whatever the serializer built from
            ' the reply, and callers must check that type before using it.
            Return results(0)
        End Function
        
        Public Overloads Sub UpdateSetupDownloadRequestAsync(ByVal email As String, ByVal mobile As Decimal, ByVal proname As String)
            Me.UpdateSetupDownloadRequestAsync(email, mobile, proname, Nothing)
        End Sub
        
        Public Overloads Sub UpdateSetupDownloadRequestAsync(ByVal email As String, ByVal mobile As Decimal, ByVal proname As String, ByVal userState As Object)
            If (Me._completedCallback061 Is Nothing) Then
                Me._completedCallback061 = AddressOf Me.OnUpdateSetupDownloadRequestOperationCompleted
            End If
            ' The Decimal is boxed into the Object array in its position between email and
            ' proname.
            Me.InvokeAsync("UpdateSetupDownloadRequest", New Object() {email, mobile, proname}, Me._completedCallback061, userState)
        End Sub
        
        Private Sub OnUpdateSetupDownloadRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateSetupDownloadRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateSetupDownloadRequestCompleted(Me, New UpdateSetupDownloadRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The SoftwareInfo_Ext argument is serialized by the XML serializer into one wrapped
        ''' element named info.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveDetailExt", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveDetailExt(ByVal info As SoftwareInfo_Ext) As Object
            Dim results() As Object = Me.Invoke("SaveDetailExt", New Object() {info})
            ' The untyped result is returned as is, like UpdateSetupDownloadRequest's.
            Return results(0)
        End Function
        
        Public Overloads Sub SaveDetailExtAsync(ByVal info As SoftwareInfo_Ext)
            Me.SaveDetailExtAsync(info, Nothing)
        End Sub
        
        Public Overloads Sub SaveDetailExtAsync(ByVal info As SoftwareInfo_Ext, ByVal userState As Object)
            If (Me._completedCallback062 Is Nothing) Then
                Me._completedCallback062 = AddressOf Me.OnSaveDetailExtOperationCompleted
            End If
            ' The info object is referenced by the argument array until the request is serialized,
            ' so changing it before the call completes may change what is sent.
            Me.InvokeAsync("SaveDetailExt", New Object() {info}, Me._completedCallback062, userState)
        End Sub
        
        Private Sub OnSaveDetailExtOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveDetailExtCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveDetailExtCompleted(Me, New SaveDetailExtCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes a softwareinfo, not SoftwareInfo_Ext, and returns an untyped Object.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveDetail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveDetail(ByVal info As softwareinfo) As Object
            Dim results() As Object = Me.Invoke("SaveDetail", New Object() {info})
            Return results(0)
        End Function
        
        Public Overloads Sub SaveDetailAsync(ByVal info As softwareinfo)
            Me.SaveDetailAsync(info, Nothing)
        End Sub
        
        Public Overloads Sub SaveDetailAsync(ByVal info As softwareinfo, ByVal userState As Object)
            If (Me._completedCallback063 Is Nothing) Then
                Me._completedCallback063 = AddressOf Me.OnSaveDetailOperationCompleted
            End If
            ' Starts SaveDetail asynchronously with its own cached delegate.
            Me.InvokeAsync("SaveDetail", New Object() {info}, Me._completedCallback063, userState)
        End Sub
        
        Private Sub OnSaveDetailOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveDetailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveDetailCompleted(Me, New SaveDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends the same softwareinfo argument as SaveDetail but expects a String reply, so its
        ''' completion args carry a string in element 0.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveDetailTest", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveDetailTest(ByVal info As softwareinfo) As String
            Dim results() As Object = Me.Invoke("SaveDetailTest", New Object() {info})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SaveDetailTestAsync(ByVal info As softwareinfo)
            Me.SaveDetailTestAsync(info, Nothing)
        End Sub
        
        Public Overloads Sub SaveDetailTestAsync(ByVal info As softwareinfo, ByVal userState As Object)
            If (Me._completedCallback064 Is Nothing) Then
                Me._completedCallback064 = AddressOf Me.OnSaveDetailTestOperationCompleted
            End If
            ' Starts SaveDetailTest asynchronously; the result arrives through
            ' SaveDetailTestCompleted.
            Me.InvokeAsync("SaveDetailTest", New Object() {info}, Me._completedCallback064, userState)
        End Sub
        
        Private Sub OnSaveDetailTestOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveDetailTestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Last of the completion methods; like the others it forwards Results, Error,
                ' Cancelled and UserState unchanged.
                RaiseEvent SaveDetailTestCompleted(Me, New SaveDetailTestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
