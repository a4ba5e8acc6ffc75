' Client-side proxy calls to a remote SOAP web service: key checks, message, version and payment
' detail checks, signature retrieval from text or bytes, customer id lookup, and license
' activation and status checks. Each operation has a blocking function that calls Invoke and casts
' the first returned element. It also has an Async pair that calls InvokeAsync with a completion
' delegate, which raises a typed Completed event. Every operation sends the AuthHeaderValue member
' as a SOAP header. Each completion delegate is cached in its own field, so it is built once and
' reused.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.lansavia.www

    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' The attribute sets the SOAPAction and the request and response namespaces. Wrapped style
        ''' sends the parameters as child elements of one element named after the operation, and
        ''' their element names come from the parameter names, so renaming a parameter changes the
        ''' message. The SoapHeader attribute makes the base class copy whatever AuthHeaderValue
        ''' holds at call time into the envelope.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckSrv", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function CheckSrv(ByVal Key As String) As String
            ' Invoke finds this method's metadata by the name string, so the string must match the
            ' method name exactly. The Object array supplies parameters by position. The call
            ' blocks until the response arrives and raises a SoapException if the server answers
            ' with a fault.
            Dim results() As Object = Me.Invoke("CheckSrv", New Object() {Key})
            ' results(0) is the return value; any ByRef parameters would follow it, but this
            ' operation has none. The cast assumes the response was deserialized as a String.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' With Nothing as userState, a handler cannot tell this call's completion apart from other
        ''' pending CheckSrv calls by state.
        ''' </summary>
        Public Overloads Sub CheckSrvAsync(ByVal Key As String)
            Me.CheckSrvAsync(Key, Nothing)
        End Sub

        Public Overloads Sub CheckSrvAsync(ByVal Key As String, ByVal userState As Object)
            ' The delegate is created on the first async call and cached, so repeated calls do not
            ' allocate a new delegate each time.
            If (Me._checkSrvCallback Is Nothing) Then
                Me._checkSrvCallback = AddressOf Me.OnCheckSrvCompleted
            End If
            ' InvokeAsync returns at once. The base class posts the completion through the
            ' synchronization context captured when the call was made, so in a UI application the
            ' handler runs on the calling thread.
            Me.InvokeAsync("CheckSrv", New Object() {Key}, Me._checkSrvCallback, userState)
        End Sub

        ''' <summary>
        ''' e is typed Object to fit the callback signature; the base class passes an
        ''' InvokeCompletedEventArgs, which the cast below depends on.
        ''' </summary>
        Private Sub OnCheckSrvCompleted(ByVal e As Object)
            ' CheckSrvCompletedEvent is the backing field Visual Basic creates for the event.
            ' Testing it skips building the typed args when no handler is attached.
            If (Not (Me.CheckSrvCompletedEvent) Is Nothing) Then
                Dim newEvent As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied unchanged, so a handler must
                ' check Error and Cancelled before using the result.
                RaiseEvent CheckSrvCompleted(Me, New CheckSrvCompletedEventArgs(newEvent.Results, newEvent.Error, newEvent.Cancelled, newEvent.UserState))
            End If
        End Sub

        ''' <summary>
        ''' CheckSrvGen has the same shape as CheckSrv, one string Key in and one string out. Only
        ''' the operation name differs, so the SOAPAction string and the Invoke name must change
        ''' together.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckSrvGen", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function CheckSrvGen(ByVal Key As String) As String
            ' For example, CheckSrvGen("abc") sends a CheckSrvGen element holding a Key element
            ' with the text abc, and blocks for the reply.
            Dim results() As Object = Me.Invoke("CheckSrvGen", New Object() {Key})
            Return CType(results(0),String)
        End Function

        Public Overloads Sub CheckSrvGenAsync(ByVal Key As String)
            Me.CheckSrvGenAsync(Key, Nothing)
        End Sub

        Public Overloads Sub CheckSrvGenAsync(ByVal Key As String, ByVal userState As Object)
            ' This field is separate from the CheckSrv field, so CheckSrvGen completions reach
            ' only the CheckSrvGen handler.
            If (Me._checkSrvGenCallback Is Nothing) Then
                Me._checkSrvGenCallback = AddressOf Me.OnCheckSrvGenCompleted
            End If
            Me.InvokeAsync("CheckSrvGen", New Object() {Key}, Me._checkSrvGenCallback, userState)
        End Sub

        Private Sub OnCheckSrvGenCompleted(ByVal e As Object)
            ' If no handler is subscribed, the result is dropped silently, including any Error the
            ' call produced.
            If (Not (Me.CheckSrvGenCompletedEvent) Is Nothing) Then
                Dim newEvent As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckSrvGenCompleted(Me, New CheckSrvGenCompletedEventArgs(newEvent.Results, newEvent.Error, newEvent.Cancelled, newEvent.UserState))
            End If
        End Sub

        ''' <summary>
        ''' This takes a string array plus an Integer. The serializer writes the array as a str
        ''' element with one child per item, and TemplateId as a separate element after it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMsgDetailNew", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function GetMsgDetailNew(ByVal str() As String, ByVal TemplateId As Integer) As Boolean
            ' The array order {str, TemplateId} must follow the declared parameter order. For
            ' example, str = {"a", "b"} and TemplateId = 3 sends both items and 3, and results(0)
            ' comes back as a boxed Boolean.
            Dim results() As Object = Me.Invoke("GetMsgDetailNew", New Object() {str, TemplateId})
            ' The cast unboxes the Boolean from the response.
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub GetMsgDetailNewAsync(ByVal str() As String, ByVal TemplateId As Integer)
            Me.GetMsgDetailNewAsync(str, TemplateId, Nothing)
        End Sub

        Public Overloads Sub GetMsgDetailNewAsync(ByVal str() As String, ByVal TemplateId As Integer, ByVal userState As Object)
            ' _completedCallback084 is tied to GetMsgDetailNew only through this AddressOf.
            ' Pointing it at another handler would route results to the wrong event.
            If (Me._completedCallback084 Is Nothing) Then
                Me._completedCallback084 = AddressOf Me.OnGetMsgDetailNewCompleted
            End If
            ' TemplateId is boxed into the array here, the same way as in the blocking call.
            Me.InvokeAsync("GetMsgDetailNew", New Object() {str, TemplateId}, Me._completedCallback084, userState)
        End Sub

        Private Sub OnGetMsgDetailNewCompleted(ByVal e As Object)
            If (Not (Me.GetMsgDetailNewCompletedEvent) Is Nothing) Then
                Dim newEvent As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args carry GetMsgDetailNew results only, so handlers of this event
                ' cast nothing themselves.
                RaiseEvent GetMsgDetailNewCompleted(Me, New GetMsgDetailNewCompletedEventArgs(newEvent.Results, newEvent.Error, newEvent.Cancelled, newEvent.UserState))
            End If
        End Sub

        ''' <summary>
        ''' GetMsgDetail is GetMsgDetailNew without TemplateId: the same string array in and a
        ''' Boolean out.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMsgDetail", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function GetMsgDetail(ByVal str() As String) As Boolean
            ' The array is wrapped in a one-element Object array. Passing str directly would
            ' spread its items across parameters, so the extra level matters.
            Dim results() As Object = Me.Invoke("GetMsgDetail", New Object() {str})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub GetMsgDetailAsync(ByVal str() As String)
            Me.GetMsgDetailAsync(str, Nothing)
        End Sub

        Public Overloads Sub GetMsgDetailAsync(ByVal str() As String, ByVal userState As Object)
            ' This callback field is checked and filled per instance, so concurrent first calls on
            ' one instance may each assign it; both assign the same handler.
            If (Me._completedCallback085 Is Nothing) Then
                Me._completedCallback085 = AddressOf Me.OnGetMsgDetailCompleted
            End If
            Me.InvokeAsync("GetMsgDetail", New Object() {str}, Me._completedCallback085, userState)
        End Sub

        Private Sub OnGetMsgDetailCompleted(ByVal e As Object)
            If (Not (Me.GetMsgDetailCompletedEvent) Is Nothing) Then
                Dim newEvent As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMsgDetailCompleted(Me, New GetMsgDetailCompletedEventArgs(newEvent.Results, newEvent.Error, newEvent.Cancelled, newEvent.UserState))
            End If
        End Sub

        ''' <summary>
        ''' GetVerDetail takes a single string, not an array, although its parameter has the same
        ''' name as in GetMsgDetail. The element name matches but the content type differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetVerDetail", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function GetVerDetail(ByVal str As String) As Boolean
            ' The single string becomes the only child element of the GetVerDetail request
            ' element.
            Dim results() As Object = Me.Invoke("GetVerDetail", New Object() {str})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub GetVerDetailAsync(ByVal str As String)
            Me.GetVerDetailAsync(str, Nothing)
        End Sub

        Public Overloads Sub GetVerDetailAsync(ByVal str As String, ByVal userState As Object)
            ' The handler is cached on first use, as in the other Async methods.
            If (Me._completedCallback086 Is Nothing) Then
                Me._completedCallback086 = AddressOf Me.OnGetVerDetailCompleted
            End If
            Me.InvokeAsync("GetVerDetail", New Object() {str}, Me._completedCallback086, userState)
        End Sub

        Private Sub OnGetVerDetailCompleted(ByVal e As Object)
            If (Not (Me.GetVerDetailCompletedEvent) Is Nothing) Then
                Dim newEvent As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetVerDetailCompleted(Me, New GetVerDetailCompletedEventArgs(newEvent.Results, newEvent.Error, newEvent.Cancelled, newEvent.UserState))
            End If
        End Sub

        ''' <summary>
        ''' GetPayDetail sends one string and reads back a Boolean, with the same header and
        ''' namespaces as the other operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPayDetail", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function GetPayDetail(ByVal str As String) As Boolean
            ' A failure on the server appears here as an exception from Invoke, not as a False
            ' result.
            Dim results() As Object = Me.Invoke("GetPayDetail", New Object() {str})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub GetPayDetailAsync(ByVal str As String)
            Me.GetPayDetailAsync(str, Nothing)
        End Sub

        Public Overloads Sub GetPayDetailAsync(ByVal str As String, ByVal userState As Object)
            ' The callback for GetPayDetail is created once and reused by both Async overloads,
            ' because the shorter one forwards here.
            If (Me._completedCallback087 Is Nothing) Then
                Me._completedCallback087 = AddressOf Me.OnGetPayDetailCompleted
            End If
            Me.InvokeAsync("GetPayDetail", New Object() {str}, Me._completedCallback087, userState)
        End Sub

        Private Sub OnGetPayDetailCompleted(ByVal e As Object)
            If (Not (Me.GetPayDetailCompletedEvent) Is Nothing) Then
                Dim newEvent As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPayDetailCompleted(Me, New GetPayDetailCompletedEventArgs(newEvent.Results, newEvent.Error, newEvent.Cancelled, newEvent.UserState))
            End If
        End Sub

        ''' <summary>
        ''' GetPayDetailWeb has the same signature as GetPayDetail. Only the operation name in the
        ''' attribute and the Invoke string tells them apart, so both must stay in step.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPayDetailWeb", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function GetPayDetailWeb(ByVal str As String) As Boolean
            ' The request element is named GetPayDetailWeb because of the Wrapped style.
            Dim results() As Object = Me.Invoke("GetPayDetailWeb", New Object() {str})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub GetPayDetailWebAsync(ByVal str As String)
            Me.GetPayDetailWebAsync(str, Nothing)
        End Sub

        Public Overloads Sub GetPayDetailWebAsync(ByVal str As String, ByVal userState As Object)
            ' This uses its own callback field, so its completions never mix with GetPayDetail
            ' completions.
            If (Me._completedCallback088 Is Nothing) Then
                Me._completedCallback088 = AddressOf Me.OnGetPayDetailWebCompleted
            End If
            Me.InvokeAsync("GetPayDetailWeb", New Object() {str}, Me._completedCallback088, userState)
        End Sub

        Private Sub OnGetPayDetailWebCompleted(ByVal e As Object)
            If (Not (Me.GetPayDetailWebCompletedEvent) Is Nothing) Then
                Dim newEvent As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPayDetailWebCompleted(Me, New GetPayDetailWebCompletedEventArgs(newEvent.Results, newEvent.Error, newEvent.Cancelled, newEvent.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Both the byte array parameter and the return value are marked base64Binary, so they
        ''' travel as base64 text. For example, the bytes {1, 2, 3} are sent as AQID and decoded
        ''' back to bytes on the other side.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSig_Byte", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function GetSig_Byte(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal str() As Byte, ByVal PrintDate As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' PrintDate is sent as a plain string, so any date formatting is the caller's job.
            Dim results() As Object = Me.Invoke("GetSig_Byte", New Object() {str, PrintDate})
            ' The reply's base64 text has already been decoded into a Byte array by the time it is
            ' cast here.
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub GetSig_ByteAsync(ByVal str() As Byte, ByVal PrintDate As String)
            Me.GetSig_ByteAsync(str, PrintDate, Nothing)
        End Sub

        Public Overloads Sub GetSig_ByteAsync(ByVal str() As Byte, ByVal PrintDate As String, ByVal userState As Object)
            ' The handler name OnGetSigByteCompleted differs from the operation name GetSig_Byte;
            ' only this AddressOf connects them.
            If (Me._completedCallback089 Is Nothing) Then
                Me._completedCallback089 = AddressOf Me.OnGetSigByteCompleted
            End If
            Me.InvokeAsync("GetSig_Byte", New Object() {str, PrintDate}, Me._completedCallback089, userState)
        End Sub

        Private Sub OnGetSigByteCompleted(ByVal e As Object)
            ' The event name keeps the underscore of the operation, so GetSig_ByteCompletedEvent
            ' is its backing field.
            If (Not (Me.GetSig_ByteCompletedEvent) Is Nothing) Then
                Dim newEvent As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSig_ByteCompleted(Me, New GetSig_ByteCompletedEventArgs(newEvent.Results, newEvent.Error, newEvent.Cancelled, newEvent.UserState))
            End If
        End Sub

        ''' <summary>
        ''' GetSig takes the input as text instead of bytes, so only the return value carries the
        ''' base64Binary mapping.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSig", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function GetSig(ByVal str As String, ByVal PrintDate As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The two strings go in declared order, str then PrintDate. Swapping them compiles,
            ' but it sends each value under the wrong element.
            Dim results() As Object = Me.Invoke("GetSig", New Object() {str, PrintDate})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub GetSigAsync(ByVal str As String, ByVal PrintDate As String)
            Me.GetSigAsync(str, PrintDate, Nothing)
        End Sub

        Public Overloads Sub GetSigAsync(ByVal str As String, ByVal PrintDate As String, ByVal userState As Object)
            ' Each of the three signature operations has its own callback field, so their
            ' completions stay separate.
            If (Me._completedCallback090 Is Nothing) Then
                Me._completedCallback090 = AddressOf Me.OnGetSigCompleted
            End If
            Me.InvokeAsync("GetSig", New Object() {str, PrintDate}, Me._completedCallback090, userState)
        End Sub

        Private Sub OnGetSigCompleted(ByVal e As Object)
            If (Not (Me.GetSigCompletedEvent) Is Nothing) Then
                Dim newEvent As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSigCompleted(Me, New GetSigCompletedEventArgs(newEvent.Results, newEvent.Error, newEvent.Cancelled, newEvent.UserState))
            End If
        End Sub

        ''' <summary>
        ''' GetSigFromByte has the same shape as GetSig_Byte, with the first parameter named byt.
        ''' That element name is what the server receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSigFromByte", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function GetSigFromByte(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal byt() As Byte, ByVal PrintDate As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The Object array wraps byt whole, so the byte array is sent as one base64 element
            ' and not as separate values.
            Dim results() As Object = Me.Invoke("GetSigFromByte", New Object() {byt, PrintDate})
            Return CType(results(0),Byte())
        End Function

        Public Overloads Sub GetSigFromByteAsync(ByVal byt() As Byte, ByVal PrintDate As String)
            Me.GetSigFromByteAsync(byt, PrintDate, Nothing)
        End Sub

        Public Overloads Sub GetSigFromByteAsync(ByVal byt() As Byte, ByVal PrintDate As String, ByVal userState As Object)
            ' This handler is cached per instance, the same way as the other operations.
            If (Me._completedCallback091 Is Nothing) Then
                Me._completedCallback091 = AddressOf Me.OnGetSigFromByteCompleted
            End If
            Me.InvokeAsync("GetSigFromByte", New Object() {byt, PrintDate}, Me._completedCallback091, userState)
        End Sub

        Private Sub OnGetSigFromByteCompleted(ByVal e As Object)
            If (Not (Me.GetSigFromByteCompletedEvent) Is Nothing) Then
                Dim newEvent As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSigFromByteCompleted(Me, New GetSigFromByteCompletedEventArgs(newEvent.Results, newEvent.Error, newEvent.Cancelled, newEvent.UserState))
            End If
        End Sub

        ''' <summary>
        ''' GetCusID sends one Key string and returns a string, the same message shape as CheckSrv
        ''' under another operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCusID", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function GetCusID(ByVal Key As String) As String
            Dim results() As Object = Me.Invoke("GetCusID", New Object() {Key})
            ' The cast works on a String, and on Nothing if the reply carried no value.
            Return CType(results(0),String)
        End Function

        Public Overloads Sub GetCusIDAsync(ByVal Key As String)
            Me.GetCusIDAsync(Key, Nothing)
        End Sub

        Public Overloads Sub GetCusIDAsync(ByVal Key As String, ByVal userState As Object)
            ' This is the last of the numbered callback fields; the fields below use descriptive
            ' names again.
            If (Me._completedCallback092 Is Nothing) Then
                Me._completedCallback092 = AddressOf Me.OnGetCusIdCompleted
            End If
            Me.InvokeAsync("GetCusID", New Object() {Key}, Me._completedCallback092, userState)
        End Sub

        Private Sub OnGetCusIdCompleted(ByVal e As Object)
            If (Not (Me.GetCusIDCompletedEvent) Is Nothing) Then
                Dim newEvent As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetCusIDCompleted(Me, New GetCusIDCompletedEventArgs(newEvent.Results, newEvent.Error, newEvent.Cancelled, newEvent.UserState))
            End If
        End Sub

        ''' <summary>
        ''' ActivateSapb1Lic sends five values: three strings and two Integers, mixed in order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ActivateSapb1Lic", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function ActivateSapb1Lic(ByVal ComName As String, ByVal DSCType As Integer, ByVal AUName As String, ByVal AUPAN As String, ByVal productid As Integer) As Boolean
            ' The order {ComName, DSCType, AUName, AUPAN, productid} must match the declaration.
            ' Swapping AUName and AUPAN still compiles but sends each value under the wrong
            ' element.
            Dim results() As Object = Me.Invoke("ActivateSapb1Lic", New Object() {ComName, DSCType, AUName, AUPAN, productid})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub ActivateSapb1LicAsync(ByVal ComName As String, ByVal DSCType As Integer, ByVal AUName As String, ByVal AUPAN As String, ByVal productid As Integer)
            Me.ActivateSapb1LicAsync(ComName, DSCType, AUName, AUPAN, productid, Nothing)
        End Sub

        Public Overloads Sub ActivateSapb1LicAsync(ByVal ComName As String, ByVal DSCType As Integer, ByVal AUName As String, ByVal AUPAN As String, ByVal productid As Integer, ByVal userState As Object)
            ' The activation callback is created once per proxy instance and shared by both
            ' overloads.
            If (Me._activateSapb1LicCallback Is Nothing) Then
                Me._activateSapb1LicCallback = AddressOf Me.OnActivateSapb1LicCompleted
            End If
            Me.InvokeAsync("ActivateSapb1Lic", New Object() {ComName, DSCType, AUName, AUPAN, productid}, Me._activateSapb1LicCallback, userState)
        End Sub

        Private Sub OnActivateSapb1LicCompleted(ByVal e As Object)
            If (Not (Me.ActivateSapb1LicCompletedEvent) Is Nothing) Then
                Dim newEvent As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ActivateSapb1LicCompleted(Me, New ActivateSapb1LicCompletedEventArgs(newEvent.Results, newEvent.Error, newEvent.Cancelled, newEvent.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The parameter named auPan produces an element with that exact casing. It differs from
        ''' the AUPAN element of ActivateSapb1Lic, and element names are case-sensitive.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckSapb1Lic", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function CheckSapb1Lic(ByVal ComName As String, ByVal auPan As String, ByVal productid As Integer) As Boolean
            ' Three values go in declared order: company name, auPan, productid.
            Dim results() As Object = Me.Invoke("CheckSapb1Lic", New Object() {ComName, auPan, productid})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub CheckSapb1LicAsync(ByVal ComName As String, ByVal auPan As String, ByVal productid As Integer)
            Me.CheckSapb1LicAsync(ComName, auPan, productid, Nothing)
        End Sub

        Public Overloads Sub CheckSapb1LicAsync(ByVal ComName As String, ByVal auPan As String, ByVal productid As Integer, ByVal userState As Object)
            ' This lazy check follows the same pattern as every other Async method here.
            If (Me._checkSapb1LicCallback Is Nothing) Then
                Me._checkSapb1LicCallback = AddressOf Me.OnCheckSapb1LicCompleted
            End If
            Me.InvokeAsync("CheckSapb1Lic", New Object() {ComName, auPan, productid}, Me._checkSapb1LicCallback, userState)
        End Sub

        Private Sub OnCheckSapb1LicCompleted(ByVal e As Object)
            If (Not (Me.CheckSapb1LicCompletedEvent) Is Nothing) Then
                Dim newEvent As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckSapb1LicCompleted(Me, New CheckSapb1LicCompletedEventArgs(newEvent.Results, newEvent.Error, newEvent.Cancelled, newEvent.UserState))
            End If
        End Sub

        ''' <summary>
        ''' CheckSapb1DSCStatus pairs a name with two Integers and returns a Boolean flag.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckSapb1DSCStatus", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function CheckSapb1DSCStatus(ByVal AuthName As String, ByVal DSCType As Integer, ByVal productid As Integer) As Boolean
            ' AuthName, DSCType and productid are boxed in this order, matching the parameter
            ' list.
            Dim results() As Object = Me.Invoke("CheckSapb1DSCStatus", New Object() {AuthName, DSCType, productid})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub CheckSapb1DSCStatusAsync(ByVal AuthName As String, ByVal DSCType As Integer, ByVal productid As Integer)
            Me.CheckSapb1DSCStatusAsync(AuthName, DSCType, productid, Nothing)
        End Sub

        Public Overloads Sub CheckSapb1DSCStatusAsync(ByVal AuthName As String, ByVal DSCType As Integer, ByVal productid As Integer, ByVal userState As Object)
            ' The field spelling _checkSapb1DscStatusCallback differs in case from the operation
            ' name; only this assignment ties them together.
            If (Me._checkSapb1DscStatusCallback Is Nothing) Then
                Me._checkSapb1DscStatusCallback = AddressOf Me.OnCheckSapb1DscStatusCompleted
            End If
            Me.InvokeAsync("CheckSapb1DSCStatus", New Object() {AuthName, DSCType, productid}, Me._checkSapb1DscStatusCallback, userState)
        End Sub

        Private Sub OnCheckSapb1DscStatusCompleted(ByVal e As Object)
            If (Not (Me.CheckSapb1DSCStatusCompletedEvent) Is Nothing) Then
                Dim newEvent As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckSapb1DSCStatusCompleted(Me, New CheckSapb1DSCStatusCompletedEventArgs(newEvent.Results, newEvent.Error, newEvent.Cancelled, newEvent.UserState))
            End If
        End Sub

        ''' <summary>
        ''' ActivateFinSysLic is ActivateSapb1Lic without productid: four values, with the strings
        ''' around one Integer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ActivateFinSysLic", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function ActivateFinSysLic(ByVal ComName As String, ByVal DSCType As Integer, ByVal AUName As String, ByVal AUPAN As String) As Boolean
            ' The array has four elements to match the four parameters, and DSCType is second.
            Dim results() As Object = Me.Invoke("ActivateFinSysLic", New Object() {ComName, DSCType, AUName, AUPAN})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub ActivateFinSysLicAsync(ByVal ComName As String, ByVal DSCType As Integer, ByVal AUName As String, ByVal AUPAN As String)
            Me.ActivateFinSysLicAsync(ComName, DSCType, AUName, AUPAN, Nothing)
        End Sub

        Public Overloads Sub ActivateFinSysLicAsync(ByVal ComName As String, ByVal DSCType As Integer, ByVal AUName As String, ByVal AUPAN As String, ByVal userState As Object)
            ' This field is separate from the Sapb1 activation callback, so each license family
            ' raises its own event.
            If (Me._activateFinSysLicCallback Is Nothing) Then
                Me._activateFinSysLicCallback = AddressOf Me.OnActivateFinSysLicCompleted
            End If
            Me.InvokeAsync("ActivateFinSysLic", New Object() {ComName, DSCType, AUName, AUPAN}, Me._activateFinSysLicCallback, userState)
        End Sub

        Private Sub OnActivateFinSysLicCompleted(ByVal e As Object)
            If (Not (Me.ActivateFinSysLicCompletedEvent) Is Nothing) Then
                Dim newEvent As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ActivateFinSysLicCompleted(Me, New ActivateFinSysLicCompletedEventArgs(newEvent.Results, newEvent.Error, newEvent.Cancelled, newEvent.UserState))
            End If
        End Sub

        ''' <summary>
        ''' CheckFinSysDSCStatus is CheckSapb1DSCStatus without productid.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckFinSysDSCStatus", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function CheckFinSysDSCStatus(ByVal AuthName As String, ByVal DSCType As Integer) As Boolean
            ' Only AuthName and DSCType are sent, in that order.
            Dim results() As Object = Me.Invoke("CheckFinSysDSCStatus", New Object() {AuthName, DSCType})
            Return CType(results(0),Boolean)
        End Function

        Public Overloads Sub CheckFinSysDSCStatusAsync(ByVal AuthName As String, ByVal DSCType As Integer)
            Me.CheckFinSysDSCStatusAsync(AuthName, DSCType, Nothing)
        End Sub

        ''' <summary>
        ''' This overload alone does the work; the shorter overload above forwards here with a
        ''' Nothing userState.
        ''' </summary>
        Public Overloads Sub CheckFinSysDSCStatusAsync(ByVal AuthName As String, ByVal DSCType As Integer, ByVal userState As Object)
            If (Me._checkFinSysDscStatusCallback Is Nothing) Then
                Me._checkFinSysDscStatusCallback = AddressOf Me.OnCheckFinSysDSCStatusCompleted
            End If
            ' The result arrives later through the cached callback, which turns it into the typed
            ' completion event for this operation.
            Me.InvokeAsync("CheckFinSysDSCStatus", New Object() {AuthName, DSCType}, Me._checkFinSysDscStatusCallback, userState)
        End Sub

    End Class

End Namespace
