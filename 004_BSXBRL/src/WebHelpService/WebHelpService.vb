Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WebHelpService
    
    ''' <summary>
    ''' The binding name and namespace must match the service description. Each SOAPAction below is
    ''' that namespace followed by the operation name. If either side changes, calls fail with a
    ''' SOAP fault.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="WebHelpServiceSoap", [Namespace]:="http://brasatia.in/webservices/")>  _
    Public Class WebHelpService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' There is one callback per operation. It is created on the first background call and
        ''' reused by every later call of the same operation.
        ''' </summary>
        Private HelloWorldOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Each of these callback fields belongs to exactly one of the twelve operations. It is
        ''' only ever assigned inside that operation's Async overload, under an Is Nothing test, so
        ''' once set it is never replaced. A background call hands the field to InvokeAsync, and the
        ''' library calls it back with the outcome. The matching On...OperationCompleted method then
        ''' turns that outcome into the public event.
        ''' </summary>
        Private getVideolinkOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTopicMasterOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UnpackResourceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DeleteTopicOperationCompleted As System.Threading.SendOrPostCallback
        
        Private InsertTopicOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateTopicOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UpdateTopicContentOperationCompleted As System.Threading.SendOrPostCallback
        
        Private IsUserValidOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetVersionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetProductMasterOperationCompleted As System.Threading.SendOrPostCallback
        
        Private GetTopicPageDataOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True means the credential choice must survive later changes of Url. False means the
        ''' constructor made the choice and a move to a remote address may undo it.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' The constructor fixes the endpoint first and only then decides on credentials, because
        ''' the decision reads the address back. Both shadowed setters write the same
        ''' explicit-credentials flag, so the order of the assignments inside the If branch decides
        ''' the flag's final value.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings and passes through the shadowing Url
            ' setter below.
            Me.Url = Global.BSXBRL.My.MySettings.Default.BSXBRL_WebHelpService_WebHelpService
            ' Me.Url returns the address just stored. If the settings value names localhost on
            ' port 8080, the first branch runs. If it names localhost on plain port 80, or any
            ' other host, the second branch runs and default credentials are not switched on here.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' A local endpoint is called with the Windows identity of the current user.
                Me.UseDefaultCredentials = true
                ' The shadowed UseDefaultCredentials setter on the previous line has just set the
                ' flag to True, so this line must come after it. If the two were swapped, the flag
                ' would stay True, and a later move of Url to a remote host would keep sending the
                ' current user's Windows identity.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the flag is set to True, so the Url setter leaves
                ' credentials alone from then on.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Reads go straight to the base class. Writes may first switch default credentials off and
        ''' only then store the new address, so the test can still compare the old address with the
        ''' new one.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three tests must hold: the current base address is local, no caller has set
                ' UseDefaultCredentials since construction, and the new address is not local.
                ' Example: built against localhost port 8080, so credentials are on and the flag
                ' is False. Setting Url to localhost port 9000 keeps credentials on. Setting it to
                ' localhost port 80 or to a remote host turns them off. The first test reads
                ' MyBase.Url, which still holds the old address because the store comes after this
                ' block.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property directly, so the explicit-credentials flag
                    ' stays False. Nothing in this setter ever switches credentials back on. After
                    ' the move the old address is remote, so the first test fails and a return to
                    ' a local address leaves them off.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' These members are declared Shadows, not Overrides. Code that holds this object as
        ''' SoapHttpClientProtocol reaches the base members directly and bypasses the
        ''' explicit-credentials flag. The same applies to Url.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once any caller sets this property, the Url setter never changes the credentials
                ' again.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Visual Basic gives every Public Event a hidden field named after it with Event appended,
        ''' such as HelloWorldCompletedEvent. The On...OperationCompleted methods test that field
        ''' for Nothing to see whether any handler is attached. Handlers are attached with
        ''' AddHandler or through a WithEvents variable. Each event is raised at most once per
        ''' background call.
        ''' </summary>
        Public Event HelloWorldCompleted As HelloWorldCompletedEventHandler
        
        Public Event getVideolinkCompleted As getVideolinkCompletedEventHandler
        
        Public Event GetTopicMasterCompleted As GetTopicMasterCompletedEventHandler
        
        Public Event UnpackResourceCompleted As UnpackResourceCompletedEventHandler
        
        Public Event DeleteTopicCompleted As DeleteTopicCompletedEventHandler
        
        Public Event InsertTopicCompleted As InsertTopicCompletedEventHandler
        
        Public Event UpdateTopicCompleted As UpdateTopicCompletedEventHandler
        
        Public Event UpdateTopicContentCompleted As UpdateTopicContentCompletedEventHandler
        
        Public Event IsUserValidCompleted As IsUserValidCompletedEventHandler
        
        Public Event GetVersionCompleted As GetVersionCompletedEventHandler
        
        Public Event GetProductMasterCompleted As GetProductMasterCompletedEventHandler
        
        Public Event GetTopicPageDataCompleted As GetTopicPageDataCompletedEventHandler
        
        ''' <summary>
        ''' In the document/literal wrapped style, the request body is one element named after the
        ''' operation, in the service namespace, holding one child element per parameter. The reply
        ''' is wrapped the same way. The first argument is the SOAPAction header value that the
        ''' server uses to route the call. Every operation below carries the same attribute with
        ''' only the operation name changed.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brasatia.in/webservices/HelloWorld", RequestNamespace:="http://brasatia.in/webservices/", ResponseNamespace:="http://brasatia.in/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            ' New Object(-1) {} is a zero-length array, because -1 is its upper bound. The
            ' operation takes no parameters. The synchronous calls block the calling thread until
            ' the reply arrives or the Timeout passes (100 seconds by default), so a call on the
            ' form's thread freezes the window.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            ' Invoke throws before returning if the server answers with a SOAP fault
            ' (SoapException) or the request fails on the network (WebException), so reaching this
            ' line means a reply was parsed. Under Option Strict Off the CType is checked at run
            ' time, and a reply value of another type would raise InvalidCastException here.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' The call is started with no user state, so CancelAsync cannot single it out by a state
        ''' object.
        ''' </summary>
        Public Overloads Sub HelloWorldAsync()
            Me.HelloWorldAsync(Nothing)
        End Sub
        
        Public Overloads Sub HelloWorldAsync(ByVal userState As Object)
            ' The delegate is created lazily, so an instance that never calls in the background
            ' never allocates it.
            If (Me.HelloWorldOperationCompleted Is Nothing) Then
                Me.HelloWorldOperationCompleted = AddressOf Me.OnHelloWorldOperationCompleted
            End If
            ' This returns at once. The completion callback is posted through the synchronization
            ' context captured when the call started, which in Windows Forms is the thread that
            ' made the call.
            Me.InvokeAsync("HelloWorld", New Object(-1) {}, Me.HelloWorldOperationCompleted, userState)
        End Sub
        
        Private Sub OnHelloWorldOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the result and any error are dropped without notice. A
            ' handler must therefore be attached before the call completes.
            If (Not (Me.HelloWorldCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands the callback InvokeCompletedEventArgs, which carries Results,
                ' Error, Cancelled and UserState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Failures of the background call are not thrown on this path. A SOAP fault or
                ' network error arrives as a non-Nothing Error, and a cancellation arrives as
                ' Cancelled set to True. Handlers must check both before using the result.
                RaiseEvent HelloWorldCompleted(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brasatia.in/webservices/getVideolink", RequestNamespace:="http://brasatia.in/webservices/", ResponseNamespace:="http://brasatia.in/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getVideolink(ByVal topicid As Integer) As videodetail()
            ' The object array must list the arguments in the same order as the method's
            ' parameters, since they are serialized by position. Results(0) holds the return
            ' value.
            Dim results() As Object = Me.Invoke("getVideolink", New Object() {topicid})
            ' The cast works because the serializer builds the reply as a videodetail array,
            ' matching the declared return type. If results(0) is Nothing, the method returns
            ' Nothing rather than an empty array, so callers that loop over the result should test
            ' for Nothing first.
            Return CType(results(0),videodetail())
        End Function
        
        Public Overloads Sub getVideolinkAsync(ByVal topicid As Integer)
            Me.getVideolinkAsync(topicid, Nothing)
        End Sub
        
        ''' <summary>
        ''' When userState is not Nothing, it must differ from the state of every call still pending
        ''' on this instance. Starting a second call with the same object while the first is running
        ''' makes InvokeAsync throw ArgumentException. A fresh object per call, or Nothing, avoids
        ''' that.
        ''' </summary>
        Public Overloads Sub getVideolinkAsync(ByVal topicid As Integer, ByVal userState As Object)
            If (Me.getVideolinkOperationCompleted Is Nothing) Then
                Me.getVideolinkOperationCompleted = AddressOf Me.OngetVideolinkOperationCompleted
            End If
            Me.InvokeAsync("getVideolink", New Object() {topicid}, Me.getVideolinkOperationCompleted, userState)
        End Sub
        
        Private Sub OngetVideolinkOperationCompleted(ByVal arg As Object)
            If (Not (Me.getVideolinkCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getVideolinkCompleted(Me, New getVideolinkCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The returned bytes arrive base64 encoded inside the XML, which grows them by about a
        ''' third. For example, 3,000 bytes travel as 4,000 characters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brasatia.in/webservices/GetTopicMaster", RequestNamespace:="http://brasatia.in/webservices/", ResponseNamespace:="http://brasatia.in/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTopicMaster(ByVal ProductId As Integer, ByVal UserName As String, ByVal Password As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' UserName and Password travel as ordinary string elements inside the SOAP body. They
            ' are separate from the HTTP-level credentials that UseDefaultCredentials controls, so
            ' setting one does not supply the other.
            Dim results() As Object = Me.Invoke("GetTopicMaster", New Object() {ProductId, UserName, Password})
            ' A Nothing in results(0) passes through CType unchanged. The caller then gets Nothing
            ' rather than a zero-length array and must test for it before reading Length.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetTopicMasterAsync(ByVal ProductId As Integer, ByVal UserName As String, ByVal Password As String)
            Me.GetTopicMasterAsync(ProductId, UserName, Password, Nothing)
        End Sub
        
        Public Overloads Sub GetTopicMasterAsync(ByVal ProductId As Integer, ByVal UserName As String, ByVal Password As String, ByVal userState As Object)
            If (Me.GetTopicMasterOperationCompleted Is Nothing) Then
                Me.GetTopicMasterOperationCompleted = AddressOf Me.OnGetTopicMasterOperationCompleted
            End If
            ' The strings are placed in the array when this line runs. Visual Basic strings are
            ' immutable and were passed ByVal, so later changes to the caller's variables cannot
            ' alter the pending request.
            Me.InvokeAsync("GetTopicMaster", New Object() {ProductId, UserName, Password}, Me.GetTopicMasterOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTopicMasterOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTopicMasterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTopicMasterCompleted(Me, New GetTopicMasterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The whole buffer is held in memory and sent base64 encoded in one request. A 3 MB file
        ''' becomes about 4 MB on the wire, and the Timeout must allow for that.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brasatia.in/webservices/UnpackResource", RequestNamespace:="http://brasatia.in/webservices/", ResponseNamespace:="http://brasatia.in/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub UnpackResource(ByVal ProductId As Integer, ByVal UserId As Integer, ByVal UpdDate As Integer, ByVal TopicId As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal buffer() As Byte, ByVal FileName As String, ByVal DestFileName As String, ByVal UserName As String, ByVal Password As String)
            ' The result array from Invoke is ignored because the operation returns nothing, yet
            ' the call still waits for the reply. A server-side failure therefore still surfaces
            ' here as an exception, even though no value comes back.
            Me.Invoke("UnpackResource", New Object() {ProductId, UserId, UpdDate, TopicId, buffer, FileName, DestFileName, UserName, Password})
        End Sub
        
        Public Overloads Sub UnpackResourceAsync(ByVal ProductId As Integer, ByVal UserId As Integer, ByVal UpdDate As Integer, ByVal TopicId As Integer, ByVal buffer() As Byte, ByVal FileName As String, ByVal DestFileName As String, ByVal UserName As String, ByVal Password As String)
            Me.UnpackResourceAsync(ProductId, UserId, UpdDate, TopicId, buffer, FileName, DestFileName, UserName, Password, Nothing)
        End Sub
        
        Public Overloads Sub UnpackResourceAsync(ByVal ProductId As Integer, ByVal UserId As Integer, ByVal UpdDate As Integer, ByVal TopicId As Integer, ByVal buffer() As Byte, ByVal FileName As String, ByVal DestFileName As String, ByVal UserName As String, ByVal Password As String, ByVal userState As Object)
            If (Me.UnpackResourceOperationCompleted Is Nothing) Then
                Me.UnpackResourceOperationCompleted = AddressOf Me.OnUnpackResourceOperationCompleted
            End If
            Me.InvokeAsync("UnpackResource", New Object() {ProductId, UserId, UpdDate, TopicId, buffer, FileName, DestFileName, UserName, Password}, Me.UnpackResourceOperationCompleted, userState)
        End Sub
        
        Private Sub OnUnpackResourceOperationCompleted(ByVal arg As Object)
            If (Not (Me.UnpackResourceCompletedEvent) Is Nothing) Then
                ' arg is typed Object because SendOrPostCallback takes a single Object. The cast
                ' holds because this callback is only ever handed to InvokeAsync, which supplies
                ' InvokeCompletedEventArgs.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' This operation returns nothing, so its completion carries only the error, the
                ' cancellation flag and the user state, and no Results.
                RaiseEvent UnpackResourceCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brasatia.in/webservices/DeleteTopic", RequestNamespace:="http://brasatia.in/webservices/", ResponseNamespace:="http://brasatia.in/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteTopic(ByVal UserId As Integer, ByVal UpdDate As Integer, ByVal TopicId As Integer, ByVal UserName As String, ByVal Password As String) As Integer
            Dim results() As Object = Me.Invoke("DeleteTopic", New Object() {UserId, UpdDate, TopicId, UserName, Password})
            ' Visual Basic converts Nothing to 0 for Integer. If results(0) were Nothing, the
            ' caller would see 0 and could not tell it apart from a real zero returned by the
            ' service.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub DeleteTopicAsync(ByVal UserId As Integer, ByVal UpdDate As Integer, ByVal TopicId As Integer, ByVal UserName As String, ByVal Password As String)
            Me.DeleteTopicAsync(UserId, UpdDate, TopicId, UserName, Password, Nothing)
        End Sub
        
        Public Overloads Sub DeleteTopicAsync(ByVal UserId As Integer, ByVal UpdDate As Integer, ByVal TopicId As Integer, ByVal UserName As String, ByVal Password As String, ByVal userState As Object)
            If (Me.DeleteTopicOperationCompleted Is Nothing) Then
                Me.DeleteTopicOperationCompleted = AddressOf Me.OnDeleteTopicOperationCompleted
            End If
            Me.InvokeAsync("DeleteTopic", New Object() {UserId, UpdDate, TopicId, UserName, Password}, Me.DeleteTopicOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteTopicOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteTopicCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteTopicCompleted(Me, New DeleteTopicCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brasatia.in/webservices/InsertTopic", RequestNamespace:="http://brasatia.in/webservices/", ResponseNamespace:="http://brasatia.in/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function InsertTopic(ByVal ProductId As Integer, ByVal UserId As Integer, ByVal ParentId As Integer, ByVal CreDate As Integer, ByVal TopicText As String, ByVal TopicToolTip As String, ByVal UserName As String, ByVal Password As String) As Integer
            ' The eight values go in parameter order: ProductId, UserId, ParentId, CreDate,
            ' TopicText, TopicToolTip, UserName, Password. The Async overload builds the same
            ' array by hand, so a change to the parameter list has to be made here, in that
            ' overload and in the service contract together.
            Dim results() As Object = Me.Invoke("InsertTopic", New Object() {ProductId, UserId, ParentId, CreDate, TopicText, TopicToolTip, UserName, Password})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub InsertTopicAsync(ByVal ProductId As Integer, ByVal UserId As Integer, ByVal ParentId As Integer, ByVal CreDate As Integer, ByVal TopicText As String, ByVal TopicToolTip As String, ByVal UserName As String, ByVal Password As String)
            Me.InsertTopicAsync(ProductId, UserId, ParentId, CreDate, TopicText, TopicToolTip, UserName, Password, Nothing)
        End Sub
        
        Public Overloads Sub InsertTopicAsync(ByVal ProductId As Integer, ByVal UserId As Integer, ByVal ParentId As Integer, ByVal CreDate As Integer, ByVal TopicText As String, ByVal TopicToolTip As String, ByVal UserName As String, ByVal Password As String, ByVal userState As Object)
            If (Me.InsertTopicOperationCompleted Is Nothing) Then
                Me.InsertTopicOperationCompleted = AddressOf Me.OnInsertTopicOperationCompleted
            End If
            Me.InvokeAsync("InsertTopic", New Object() {ProductId, UserId, ParentId, CreDate, TopicText, TopicToolTip, UserName, Password}, Me.InsertTopicOperationCompleted, userState)
        End Sub
        
        Private Sub OnInsertTopicOperationCompleted(ByVal arg As Object)
            If (Not (Me.InsertTopicCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent InsertTopicCompleted(Me, New InsertTopicCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' OrderNo comes second in the array, ahead of TopicId, which follows the parameter order
        ''' and not the order used by the other topic operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brasatia.in/webservices/UpdateTopic", RequestNamespace:="http://brasatia.in/webservices/", ResponseNamespace:="http://brasatia.in/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateTopic(ByVal ProductId As Integer, ByVal OrderNo As Integer, ByVal TopicId As Integer, ByVal UserId As Integer, ByVal ParentId As Integer, ByVal ModDate As Integer, ByVal TopicText As String, ByVal TopicToolTip As String, ByVal UserName As String, ByVal Password As String) As Integer
            ' There are ten values, six of them Integers in a row. A swapped pair such as TopicId
            ' and UserId still compiles and serializes without complaint, so the mistake shows
            ' only as wrong data at the server. This array and the one in UpdateTopicAsync must be
            ' kept in step.
            Dim results() As Object = Me.Invoke("UpdateTopic", New Object() {ProductId, OrderNo, TopicId, UserId, ParentId, ModDate, TopicText, TopicToolTip, UserName, Password})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub UpdateTopicAsync(ByVal ProductId As Integer, ByVal OrderNo As Integer, ByVal TopicId As Integer, ByVal UserId As Integer, ByVal ParentId As Integer, ByVal ModDate As Integer, ByVal TopicText As String, ByVal TopicToolTip As String, ByVal UserName As String, ByVal Password As String)
            Me.UpdateTopicAsync(ProductId, OrderNo, TopicId, UserId, ParentId, ModDate, TopicText, TopicToolTip, UserName, Password, Nothing)
        End Sub
        
        Public Overloads Sub UpdateTopicAsync(ByVal ProductId As Integer, ByVal OrderNo As Integer, ByVal TopicId As Integer, ByVal UserId As Integer, ByVal ParentId As Integer, ByVal ModDate As Integer, ByVal TopicText As String, ByVal TopicToolTip As String, ByVal UserName As String, ByVal Password As String, ByVal userState As Object)
            If (Me.UpdateTopicOperationCompleted Is Nothing) Then
                Me.UpdateTopicOperationCompleted = AddressOf Me.OnUpdateTopicOperationCompleted
            End If
            Me.InvokeAsync("UpdateTopic", New Object() {ProductId, OrderNo, TopicId, UserId, ParentId, ModDate, TopicText, TopicToolTip, UserName, Password}, Me.UpdateTopicOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateTopicOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateTopicCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateTopicCompleted(Me, New UpdateTopicCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' PageData is sent base64 encoded in a single request, like the buffer in UnpackResource.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brasatia.in/webservices/UpdateTopicContent", RequestNamespace:="http://brasatia.in/webservices/", ResponseNamespace:="http://brasatia.in/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateTopicContent(ByVal TopicId As Integer, ByVal ProductId As Integer, ByVal UserId As Integer, ByVal UpdDate As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal PageData() As Byte, ByVal UserName As String, ByVal Password As String) As Integer
            ' TopicId leads this array, whereas InsertTopic and UpdateTopic lead with ProductId.
            ' The wrapped style names each child element after its parameter, so the position here
            ' must match the element order the service contract expects.
            Dim results() As Object = Me.Invoke("UpdateTopicContent", New Object() {TopicId, ProductId, UserId, UpdDate, PageData, UserName, Password})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub UpdateTopicContentAsync(ByVal TopicId As Integer, ByVal ProductId As Integer, ByVal UserId As Integer, ByVal UpdDate As Integer, ByVal PageData() As Byte, ByVal UserName As String, ByVal Password As String)
            Me.UpdateTopicContentAsync(TopicId, ProductId, UserId, UpdDate, PageData, UserName, Password, Nothing)
        End Sub
        
        Public Overloads Sub UpdateTopicContentAsync(ByVal TopicId As Integer, ByVal ProductId As Integer, ByVal UserId As Integer, ByVal UpdDate As Integer, ByVal PageData() As Byte, ByVal UserName As String, ByVal Password As String, ByVal userState As Object)
            If (Me.UpdateTopicContentOperationCompleted Is Nothing) Then
                Me.UpdateTopicContentOperationCompleted = AddressOf Me.OnUpdateTopicContentOperationCompleted
            End If
            Me.InvokeAsync("UpdateTopicContent", New Object() {TopicId, ProductId, UserId, UpdDate, PageData, UserName, Password}, Me.UpdateTopicContentOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateTopicContentOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateTopicContentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateTopicContentCompleted(Me, New UpdateTopicContentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brasatia.in/webservices/IsUserValid", RequestNamespace:="http://brasatia.in/webservices/", ResponseNamespace:="http://brasatia.in/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsUserValid(ByVal uid As String, ByVal pwd As String, ByVal UserName As String, ByVal Password As String) As Integer
            ' All four arguments are strings: uid and pwd first, then the UserName and Password
            ' pair that ten of the twelve operations also take. A swap inside the array would
            ' still compile, so the order must be checked against the parameter list.
            Dim results() As Object = Me.Invoke("IsUserValid", New Object() {uid, pwd, UserName, Password})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub IsUserValidAsync(ByVal uid As String, ByVal pwd As String, ByVal UserName As String, ByVal Password As String)
            Me.IsUserValidAsync(uid, pwd, UserName, Password, Nothing)
        End Sub
        
        Public Overloads Sub IsUserValidAsync(ByVal uid As String, ByVal pwd As String, ByVal UserName As String, ByVal Password As String, ByVal userState As Object)
            If (Me.IsUserValidOperationCompleted Is Nothing) Then
                Me.IsUserValidOperationCompleted = AddressOf Me.OnIsUserValidOperationCompleted
            End If
            Me.InvokeAsync("IsUserValid", New Object() {uid, pwd, UserName, Password}, Me.IsUserValidOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsUserValidOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsUserValidCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsUserValidCompleted(Me, New IsUserValidCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brasatia.in/webservices/GetVersion", RequestNamespace:="http://brasatia.in/webservices/", ResponseNamespace:="http://brasatia.in/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVersion(ByVal ProductId As Integer, ByVal UserName As String, ByVal Password As String) As Integer
            Dim results() As Object = Me.Invoke("GetVersion", New Object() {ProductId, UserName, Password})
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub GetVersionAsync(ByVal ProductId As Integer, ByVal UserName As String, ByVal Password As String)
            Me.GetVersionAsync(ProductId, UserName, Password, Nothing)
        End Sub
        
        Public Overloads Sub GetVersionAsync(ByVal ProductId As Integer, ByVal UserName As String, ByVal Password As String, ByVal userState As Object)
            If (Me.GetVersionOperationCompleted Is Nothing) Then
                Me.GetVersionOperationCompleted = AddressOf Me.OnGetVersionOperationCompleted
            End If
            ' Like every Async overload here, this returns before the reply arrives. The Integer
            ' result reaches the handler through GetVersionCompletedEventArgs, which is built from
            ' the raw Results array, not through a return value.
            Me.InvokeAsync("GetVersion", New Object() {ProductId, UserName, Password}, Me.GetVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetVersionCompleted(Me, New GetVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brasatia.in/webservices/GetProductMaster", RequestNamespace:="http://brasatia.in/webservices/", ResponseNamespace:="http://brasatia.in/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProductMaster(ByVal UserName As String, ByVal Password As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetProductMaster", New Object() {UserName, Password})
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetProductMasterAsync(ByVal UserName As String, ByVal Password As String)
            Me.GetProductMasterAsync(UserName, Password, Nothing)
        End Sub
        
        Public Overloads Sub GetProductMasterAsync(ByVal UserName As String, ByVal Password As String, ByVal userState As Object)
            If (Me.GetProductMasterOperationCompleted Is Nothing) Then
                Me.GetProductMasterOperationCompleted = AddressOf Me.OnGetProductMasterOperationCompleted
            End If
            Me.InvokeAsync("GetProductMaster", New Object() {UserName, Password}, Me.GetProductMasterOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProductMasterOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProductMasterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProductMasterCompleted(Me, New GetProductMasterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://brasatia.in/webservices/GetTopicPageData", RequestNamespace:="http://brasatia.in/webservices/", ResponseNamespace:="http://brasatia.in/webservices/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTopicPageData(ByVal TopicId As Integer, ByVal UserName As String, ByVal Password As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            Dim results() As Object = Me.Invoke("GetTopicPageData", New Object() {TopicId, UserName, Password})
            ' The page comes back as one base64 element and is decoded into a single array before
            ' Invoke returns. There is no streaming, so the whole page must fit in memory at once.
            Return CType(results(0),Byte())
        End Function
        
        Public Overloads Sub GetTopicPageDataAsync(ByVal TopicId As Integer, ByVal UserName As String, ByVal Password As String)
            Me.GetTopicPageDataAsync(TopicId, UserName, Password, Nothing)
        End Sub
        
        Public Overloads Sub GetTopicPageDataAsync(ByVal TopicId As Integer, ByVal UserName As String, ByVal Password As String, ByVal userState As Object)
            If (Me.GetTopicPageDataOperationCompleted Is Nothing) Then
                Me.GetTopicPageDataOperationCompleted = AddressOf Me.OnGetTopicPageDataOperationCompleted
            End If
            ' A state object passed here lets a handler tell two pending page downloads apart,
            ' since each completion carries its own UserState back unchanged.
            Me.InvokeAsync("GetTopicPageData", New Object() {TopicId, UserName, Password}, Me.GetTopicPageDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTopicPageDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTopicPageDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTopicPageDataCompleted(Me, New GetTopicPageDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This cancels the pending call that was started with the same userState object. That
        ''' call's completion event still fires, with Cancelled set.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' If no pending call was started with this userState, the base method finds nothing to
            ' cancel and simply returns.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether an endpoint counts as a local development server: the host must be named
        ''' localhost, in any letter case, and the port must be 1024 or above. Nothing and the empty
        ''' string return False without parsing. Any other string goes to New Uri, which throws
        ''' UriFormatException for a relative or malformed address, so a bad address in the settings
        ''' fails in the constructor.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri parses the address. For an absolute address without an explicit port, Port
            ' reports the scheme's default, 80 for http and 443 for https, so such addresses never
            ' count as local.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
