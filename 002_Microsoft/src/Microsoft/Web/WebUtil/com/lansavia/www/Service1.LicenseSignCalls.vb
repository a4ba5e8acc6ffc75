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
        ''' Each completed-handler field holds the delegates for one operation. When it is Nothing,
        ''' a finished async call is dropped without notice, and so is any error it carried.
        ''' </summary>
        Private _checkSrvGenCompletedHandler As CheckSrvGenCompletedEventHandler
        
        ''' <summary>
        ''' Read only by RaiseGetMsgDetailNewCompleted, which wraps each finished GetMsgDetailNew
        ''' call in a GetMsgDetailNewCompletedEventArgs before invoking the delegates stored here.
        ''' </summary>
        Private _getMsgDetailNewCompletedHandler As GetMsgDetailNewCompletedEventHandler
        
        ''' <summary>
        ''' Serves GetMsgDetail completions through RaiseGetMsgDetailCompleted. It is kept apart
        ''' from the GetMsgDetailNew field, so a listener on one operation never receives the
        ''' other's results.
        ''' </summary>
        Private _getMsgDetailCompletedHandler As GetMsgDetailCompletedEventHandler
        
        ''' <summary>
        ''' Read only by RaiseGetVerDetailCompleted, for completions of GetVerDetailAsync.
        ''' </summary>
        Private _getVerDetailCompletedHandler As GetVerDetailCompletedEventHandler
        
        ''' <summary>
        ''' Read by RaiseGetPayDetailCompleted. GetPayDetailWeb completions go to the next field
        ''' instead, even though both operations take a String and return a Boolean.
        ''' </summary>
        Private _getPayDetailCompletedHandler As GetPayDetailCompletedEventHandler
        
        ''' <summary>
        ''' Read only by RaiseGetPayDetailWebCompleted, for completions of GetPayDetailWebAsync.
        ''' </summary>
        Private _getPayDetailWebCompletedHandler As GetPayDetailWebCompletedEventHandler
        
        ''' <summary>
        ''' Receives GetSig completions, whose result is the decoded byte array rather than a
        ''' Boolean.
        ''' </summary>
        Private _getSigCompletedHandler As GetSigCompletedEventHandler
        
        ''' <summary>
        ''' Receives GetSigFromByte completions. It is separate from the GetSig field, so the two
        ''' byte-returning operations never share listeners.
        ''' </summary>
        Private _getSigFromByteCompletedHandler As GetSigFromByteCompletedEventHandler
        
        ''' <summary>
        ''' Receives GetCusID completions, whose String result may be Nothing, as noted at GetCusID.
        ''' </summary>
        Private _getCusIDCompletedHandler As GetCusIDCompletedEventHandler
        
        ''' <summary>
        ''' Read only by RaiseActivateSapb1LicCompleted, for completions of ActivateSapb1LicAsync.
        ''' </summary>
        Private _activateSapb1LicCompletedHandler As ActivateSapb1LicCompletedEventHandler
        
        ''' <summary>
        ''' Read only by RaiseCheckSapb1LicCompleted, for completions of CheckSapb1LicAsync.
        ''' </summary>
        Private _checkSapb1LicCompletedHandler As CheckSapb1LicCompletedEventHandler
        
        ''' <summary>
        ''' Read only by RaiseCheckSapb1DSCStatusCompleted, for completions of
        ''' CheckSapb1DSCStatusAsync.
        ''' </summary>
        Private _checkSapb1DSCStatusCompletedHandler As CheckSapb1DSCStatusCompletedEventHandler
        
        ''' <summary>
        ''' Read by RaiseActivateFinSysLicCompleted. The Sapb1 and FinSys variants each have their
        ''' own field, even where their signatures match.
        ''' </summary>
        Private _activateFinSysLicCompletedHandler As ActivateFinSysLicCompletedEventHandler
        
        ''' <summary>
        ''' Read only by RaiseCheckFinSysDSCStatusCompleted, for completions of
        ''' CheckFinSysDSCStatusAsync.
        ''' </summary>
        Private _checkFinSysDSCStatusCompletedHandler As CheckFinSysDSCStatusCompletedEventHandler
        
        ''' <summary>
        ''' Read only by RaiseCheckFinSysLicCompleted, for completions of CheckFinSysLicAsync.
        ''' </summary>
        Private _checkFinSysLicCompletedHandler As CheckFinSysLicCompletedEventHandler
        
        ''' <summary>
        ''' Receives GetServer completions. That is the one operation here whose result is an
        ''' Integer.
        ''' </summary>
        Private _getServerCompletedHandler As GetServerCompletedEventHandler
        
        ''' <summary>
        ''' Passes Nothing as userState. When several calls of the same operation may be outstanding
        ''' at once, use the overload below with a distinct userState per call so completions can be
        ''' told apart.
        ''' </summary>
        Public Overloads Sub CheckSrvGenAsync(ByVal Key As String)
            ' Both overloads end at the same cached callback and the same handler field, so a
            ' listener can tell calls apart only through the userState it receives back.
            Me.CheckSrvGenAsync(Key, Nothing)
        End Sub
        
        ''' <summary>
        ''' The string "CheckSrvGen" selects the SOAP method metadata on this class by method name,
        ''' so renaming the synchronous method of that name breaks this call.
        ''' </summary>
        Public Overloads Sub CheckSrvGenAsync(ByVal Key As String, ByVal userState As Object)
            ' The check and assignment are not locked, but two racing threads would both store a
            ' delegate to the same method, so either result works.
            If (Me._checkSrvGenCallback Is Nothing) Then
                ' The delegate is built on the first call only and stored in the field. Every
                ' later CheckSrvGenAsync call reuses it instead of allocating a new one.
                Me._checkSrvGenCallback = AddressOf Me.RaiseCheckSrvGenCompleted
            End If
            ' Arguments are matched by position, so they must follow the order of the synchronous
            ' method's parameters.
            Me.InvokeAsync("CheckSrvGen", New Object() {Key}, Me._checkSrvGenCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when InvokeAsync finishes. e is the InvokeCompletedEventArgs it built, and Results,
        ''' Error, Cancelled and UserState pass through unchanged. Handlers should check Error and
        ''' Cancelled before using the result.
        ''' </summary>
        Private Sub RaiseCheckSrvGenCompleted(ByVal e As Object)
            ' The field is tested before anything else, so when no listener is set, the cast and
            ' the event-args construction below are skipped entirely.
            If (Not (Me._checkSrvGenCompletedHandler) Is Nothing) Then
                ' This method is private and is only wired up as the callback for InvokeAsync, so
                ' e is always that library's completion argument.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copying the field to a local means a handler removed by another thread after the
                ' outer check cannot become a call on Nothing here.
                Dim handler As CheckSrvGenCompletedEventHandler = Me._checkSrvGenCompletedHandler
                ' This second test reads the local copy, which no other thread can change between
                ' the test and the Invoke call.
                If (Not (handler) Is Nothing) Then
                    ' The handler runs on the posting thread after CheckSrvGenAsync has already
                    ' returned, so an exception thrown inside it does not reach the code that
                    ' started the call.
                    handler.Invoke(Me, New CheckSrvGenCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' The SOAP header member named AuthHeaderValue is sent with this request, so it must be
        ''' set on the client before calling. The string must match that member's name exactly.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMsgDetailNew", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMsgDetailNew(ByVal str() As String, ByVal TemplateId As Integer) As Boolean
            ' In wrapped literal style, each argument goes in an element named after its
            ' parameter, so renaming str or TemplateId changes what the service receives. A SOAP
            ' fault surfaces here as a SoapException, not as a False result.
            Dim results() As Object = Me.Invoke("GetMsgDetailNew", New Object() {str, TemplateId})
            ' Element 0 of the returned array holds the operation's return value.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Forwards to the three-argument overload with userState Nothing, so completion reaches
        ''' the same RaiseGetMsgDetailNewCompleted path.
        ''' </summary>
        Public Overloads Sub GetMsgDetailNewAsync(ByVal str() As String, ByVal TemplateId As Integer)
            ' Same as CheckSrvGenAsync: no userState, so overlapping calls cannot be told apart on
            ' completion.
            Me.GetMsgDetailNewAsync(str, TemplateId, Nothing)
        End Sub
        
        ''' <summary>
        ''' When userState is not Nothing and another call with that same userState is still
        ''' outstanding, InvokeAsync rejects this call with an ArgumentException rather than queuing
        ''' it.
        ''' </summary>
        Public Overloads Sub GetMsgDetailNewAsync(ByVal str() As String, ByVal TemplateId As Integer, ByVal userState As Object)
            ' The callback is created once, on first use, in the same way as in CheckSrvGenAsync.
            If (Me._getMsgDetailNewCallback Is Nothing) Then
                Me._getMsgDetailNewCallback = AddressOf Me.RaiseGetMsgDetailNewCompleted
            End If
            ' Arguments stay in the order str, TemplateId to match the synchronous signature.
            Me.InvokeAsync("GetMsgDetailNew", New Object() {str, TemplateId}, Me._getMsgDetailNewCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when a GetMsgDetailNewAsync call finishes. The whole Results array is handed to the
        ''' event args, not just element 0.
        ''' </summary>
        Private Sub RaiseGetMsgDetailNewCompleted(ByVal e As Object)
            ' With no listener set, the finished call is discarded here, including any Error it
            ' holds.
            If (Not (Me._getMsgDetailNewCompletedHandler) Is Nothing) Then
                ' The cast always holds, because the only path into this method is the callback
                ' passed to InvokeAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The field is snapshotted so that a concurrent unsubscribe cannot turn the call
                ' below into a call on Nothing.
                Dim handler As GetMsgDetailNewCompletedEventHandler = Me._getMsgDetailNewCompletedHandler
                If (Not (handler) Is Nothing) Then
                    ' A SOAP fault or transport failure arrives here as a non-Nothing Error, not
                    ' as an exception on this thread. The listener must inspect Error before
                    ' reading any result.
                    handler.Invoke(Me, New GetMsgDetailNewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Like GetMsgDetailNew, this sends AuthHeaderValue. The action string and namespaces in
        ''' the attribute must match the service exactly, or the server will not map the request to
        ''' this operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMsgDetail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMsgDetail(ByVal str() As String) As Boolean
            ' Same wire rules as GetMsgDetailNew, without the template id.
            Dim results() As Object = Me.Invoke("GetMsgDetail", New Object() {str})
            ' Under Option Strict Off, CType converts the boxed value. If element 0 were Nothing
            ' it would yield False rather than throw, so False alone does not tell a refusal from
            ' an empty reply.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts GetMsgDetail without a userState, through the overload below.
        ''' </summary>
        Public Overloads Sub GetMsgDetailAsync(ByVal str() As String)
            Me.GetMsgDetailAsync(str, Nothing)
        End Sub
        
        ''' <summary>
        ''' The flow is the same as in GetMsgDetailNewAsync with one argument fewer, and results
        ''' come back through RaiseGetMsgDetailCompleted.
        ''' </summary>
        Public Overloads Sub GetMsgDetailAsync(ByVal str() As String, ByVal userState As Object)
            If (Me._getMsgDetailCallback Is Nothing) Then
                Me._getMsgDetailCallback = AddressOf Me.RaiseGetMsgDetailCompleted
            End If
            ' The operation name must match the synchronous GetMsgDetail method, because
            ' InvokeAsync looks up that method's SOAP attributes by this name.
            Me.InvokeAsync("GetMsgDetail", New Object() {str}, Me._getMsgDetailCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on completion of GetMsgDetailAsync and passes the outcome to the GetMsgDetail
        ''' listeners.
        ''' </summary>
        Private Sub RaiseGetMsgDetailCompleted(ByVal e As Object)
            ' If no handler is set, the outcome is dropped.
            If (Not (Me._getMsgDetailCompletedHandler) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler is read into a local once, so the later test and the call use the
                ' same value.
                Dim handler As GetMsgDetailCompletedEventHandler = Me._getMsgDetailCompletedHandler
                If (Not (handler) Is Nothing) Then
                    ' The Results array, Error, Cancelled and UserState are all passed through
                    ' unchanged.
                    handler.Invoke(Me, New GetMsgDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Sends AuthHeaderValue. The wrapper element and SOAP action both use the name
        ''' GetVerDetail, so this attribute text is what routes the call on the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetVerDetail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetVerDetail(ByVal str As String) As Boolean
            ' A single string here, unlike the array taken by GetMsgDetail, so the two operations
            ' are not interchangeable.
            Dim results() As Object = Me.Invoke("GetVerDetail", New Object() {str})
            ' Element 0 holds the Boolean reply; a Nothing element would convert to False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts GetVerDetail with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetVerDetailAsync(ByVal str As String)
            Me.GetVerDetailAsync(str, Nothing)
        End Sub
        
        ''' <summary>
        ''' Calls started without a distinct userState cannot be cancelled one by one, because
        ''' CancelAsync selects the call to cancel by its userState.
        ''' </summary>
        Public Overloads Sub GetVerDetailAsync(ByVal str As String, ByVal userState As Object)
            If (Me._getVerDetailCallback Is Nothing) Then
                Me._getVerDetailCallback = AddressOf Me.RaiseGetVerDetailCompleted
            End If
            ' str is placed alone in the argument array, matching the one parameter of
            ' GetVerDetail.
            Me.InvokeAsync("GetVerDetail", New Object() {str}, Me._getVerDetailCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on completion of GetVerDetailAsync and passes the outcome to GetVerDetail
        ''' listeners.
        ''' </summary>
        Private Sub RaiseGetVerDetailCompleted(ByVal e As Object)
            ' A missing handler makes the completion, and any error in it, vanish without notice.
            If (Not (Me._getVerDetailCompletedHandler) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As GetVerDetailCompletedEventHandler = Me._getVerDetailCompletedHandler
                If (Not (handler) Is Nothing) Then
                    ' If the call was cancelled through CancelAsync, Cancelled arrives True here
                    ' and the result should not be read.
                    handler.Invoke(Me, New GetVerDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Sends AuthHeaderValue. The signature and return type are the same as GetPayDetailWeb, so
        ''' only the operation name decides which service method runs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPayDetail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPayDetail(ByVal str As String) As Boolean
            ' Differs from GetPayDetailWeb only in the operation name sent.
            Dim results() As Object = Me.Invoke("GetPayDetail", New Object() {str})
            ' The caller receives only True or False. No reason for a False comes back through
            ' this method.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts GetPayDetail with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetPayDetailAsync(ByVal str As String)
            Me.GetPayDetailAsync(str, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completions are routed to RaiseGetPayDetailCompleted, never to the GetPayDetailWeb
        ''' listeners.
        ''' </summary>
        Public Overloads Sub GetPayDetailAsync(ByVal str As String, ByVal userState As Object)
            If (Me._getPayDetailCallback Is Nothing) Then
                Me._getPayDetailCallback = AddressOf Me.RaiseGetPayDetailCompleted
            End If
            ' The operation name here and in the synchronous call must stay identical, or the
            ' async path looks up the wrong method metadata.
            Me.InvokeAsync("GetPayDetail", New Object() {str}, Me._getPayDetailCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on completion of GetPayDetailAsync and passes the outcome to GetPayDetail
        ''' listeners.
        ''' </summary>
        Private Sub RaiseGetPayDetailCompleted(ByVal e As Object)
            ' When no handler is set, the result is dropped.
            If (Not (Me._getPayDetailCompletedHandler) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As GetPayDetailCompletedEventHandler = Me._getPayDetailCompletedHandler
                If (Not (handler) Is Nothing) Then
                    ' Error, Cancelled and UserState are copied as received from InvokeAsync.
                    handler.Invoke(Me, New GetPayDetailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Sends AuthHeaderValue in the same way as GetPayDetail, under its own action and element
        ''' name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPayDetailWeb", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPayDetailWeb(ByVal str As String) As Boolean
            ' The single argument travels in an element named str inside the GetPayDetailWeb
            ' wrapper.
            Dim results() As Object = Me.Invoke("GetPayDetailWeb", New Object() {str})
            ' A Nothing element would convert to False under these CType rules.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts GetPayDetailWeb with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetPayDetailWebAsync(ByVal str As String)
            Me.GetPayDetailWebAsync(str, Nothing)
        End Sub
        
        ''' <summary>
        ''' This uses its own cached callback, separate from the GetPayDetail one.
        ''' </summary>
        Public Overloads Sub GetPayDetailWebAsync(ByVal str As String, ByVal userState As Object)
            If (Me._getPayDetailWebCallback Is Nothing) Then
                Me._getPayDetailWebCallback = AddressOf Me.RaiseGetPayDetailWebCompleted
            End If
            ' The argument order matches the synchronous method.
            Me.InvokeAsync("GetPayDetailWeb", New Object() {str}, Me._getPayDetailWebCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on completion of GetPayDetailWebAsync and passes the outcome to GetPayDetailWeb
        ''' listeners.
        ''' </summary>
        Private Sub RaiseGetPayDetailWebCompleted(ByVal e As Object)
            ' Without a handler, the completion is ignored.
            If (Not (Me._getPayDetailWebCompletedHandler) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As GetPayDetailWebCompletedEventHandler = Me._getPayDetailWebCompletedHandler
                If (Not (handler) Is Nothing) Then
                    ' The result array travels inside the event args unchanged, and the listener
                    ' reads it from there.
                    handler.Invoke(Me, New GetPayDetailWebCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' The return attribute marks the reply element as base64Binary, which makes the serializer
        ''' decode the text to bytes instead of returning a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSig", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSig(ByVal str As String, ByVal PrintDate As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' PrintDate is sent as plain text, so its format is whatever the service parses. The
            ' reply is base64 text in the XML and is returned decoded as bytes.
            Dim results() As Object = Me.Invoke("GetSig", New Object() {str, PrintDate})
            ' A Nothing element stays Nothing after CType, so callers should test for Nothing
            ' before reading the array's Length.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Starts GetSig with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetSigAsync(ByVal str As String, ByVal PrintDate As String)
            Me.GetSigAsync(str, PrintDate, Nothing)
        End Sub
        
        ''' <summary>
        ''' The arguments str and PrintDate keep their synchronous order, and completion goes to
        ''' RaiseGetSigCompleted.
        ''' </summary>
        Public Overloads Sub GetSigAsync(ByVal str As String, ByVal PrintDate As String, ByVal userState As Object)
            If (Me._getSigCallback Is Nothing) Then
                Me._getSigCallback = AddressOf Me.RaiseGetSigCompleted
            End If
            ' Both values are Strings, so swapping them would still compile but would send each
            ' under the other's element name.
            Me.InvokeAsync("GetSig", New Object() {str, PrintDate}, Me._getSigCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on completion of GetSigAsync and passes the outcome to GetSig listeners.
        ''' </summary>
        Private Sub RaiseGetSigCompleted(ByVal e As Object)
            ' Without a handler, the decoded bytes are discarded.
            If (Not (Me._getSigCompletedHandler) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As GetSigCompletedEventHandler = Me._getSigCompletedHandler
                If (Not (handler) Is Nothing) Then
                    ' The byte array sits inside Results, and Error must be checked first because
                    ' Results is not meaningful after a failure.
                    handler.Invoke(Me, New GetSigCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' The attribute on byt makes the serializer write the array as base64 text. Without it,
        ''' the bytes would not serialize in the form the base64Binary schema type expects.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSigFromByte", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSigFromByte(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal byt() As Byte, ByVal PrintDate As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' byt is sent base64-encoded, so the request body grows by about a third. For example,
            ' 300 bytes become 400 characters, and 301 bytes become 404 after padding.
            Dim results() As Object = Me.Invoke("GetSigFromByte", New Object() {byt, PrintDate})
            ' The reply is decoded from base64 in the same way as GetSig's. A Nothing element
            ' comes back as Nothing.
            Return CType(results(0),Byte())
        End Function
        
        ''' <summary>
        ''' Starts GetSigFromByte with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetSigFromByteAsync(ByVal byt() As Byte, ByVal PrintDate As String)
            Me.GetSigFromByteAsync(byt, PrintDate, Nothing)
        End Sub
        
        ''' <summary>
        ''' The byte array goes to the worker along with PrintDate, and the result comes back
        ''' through RaiseGetSigFromByteCompleted.
        ''' </summary>
        Public Overloads Sub GetSigFromByteAsync(ByVal byt() As Byte, ByVal PrintDate As String, ByVal userState As Object)
            If (Me._getSigFromByteCallback Is Nothing) Then
                Me._getSigFromByteCallback = AddressOf Me.RaiseGetSigFromByteCompleted
            End If
            ' Argument order byt, PrintDate mirrors the synchronous method.
            Me.InvokeAsync("GetSigFromByte", New Object() {byt, PrintDate}, Me._getSigFromByteCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on completion of GetSigFromByteAsync and passes the outcome to GetSigFromByte
        ''' listeners.
        ''' </summary>
        Private Sub RaiseGetSigFromByteCompleted(ByVal e As Object)
            ' With no handler, the result is lost.
            If (Not (Me._getSigFromByteCompletedHandler) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As GetSigFromByteCompletedEventHandler = Me._getSigFromByteCompletedHandler
                If (Not (handler) Is Nothing) Then
                    ' Error, Cancelled and UserState pass through exactly as InvokeAsync reported
                    ' them.
                    handler.Invoke(Me, New GetSigFromByteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Sends AuthHeaderValue. This is the one operation here that returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetCusID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetCusID(ByVal Key As String) As String
            ' Key is the only argument and is sent in an element named Key.
            Dim results() As Object = Me.Invoke("GetCusID", New Object() {Key})
            ' CType leaves Nothing as Nothing, so callers must handle a missing customer id
            ' themselves.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts GetCusID with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetCusIDAsync(ByVal Key As String)
            Me.GetCusIDAsync(Key, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion goes to RaiseGetCusIDCompleted, using a callback created once.
        ''' </summary>
        Public Overloads Sub GetCusIDAsync(ByVal Key As String, ByVal userState As Object)
            If (Me._getCusIDCallback Is Nothing) Then
                Me._getCusIDCallback = AddressOf Me.RaiseGetCusIDCompleted
            End If
            ' Key is passed alone, matching the synchronous call.
            Me.InvokeAsync("GetCusID", New Object() {Key}, Me._getCusIDCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on completion of GetCusIDAsync and passes the outcome to GetCusID listeners.
        ''' </summary>
        Private Sub RaiseGetCusIDCompleted(ByVal e As Object)
            ' If no handler is set, the customer id is never delivered.
            If (Not (Me._getCusIDCompletedHandler) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As GetCusIDCompletedEventHandler = Me._getCusIDCompletedHandler
                If (Not (handler) Is Nothing) Then
                    ' The String result stays inside Results, and a Nothing id there means the
                    ' reply carried no value.
                    handler.Invoke(Me, New GetCusIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Sends AuthHeaderValue. DSCType is the only non-String argument and is serialized as an
        ''' XML integer.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ActivateSapb1Lic", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ActivateSapb1Lic(ByVal ComName As String, ByVal DSCType As Integer, ByVal AUName As String, ByVal AUPAN As String) As Boolean
            ' The argument order is ComName, DSCType, AUName, AUPAN. Swapping two String arguments
            ' still compiles but sends the values under the wrong element names.
            Dim results() As Object = Me.Invoke("ActivateSapb1Lic", New Object() {ComName, DSCType, AUName, AUPAN})
            ' False means only that the service returned False, or that element 0 was Nothing and
            ' converted to False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts ActivateSapb1Lic with userState Nothing.
        ''' </summary>
        Public Overloads Sub ActivateSapb1LicAsync(ByVal ComName As String, ByVal DSCType As Integer, ByVal AUName As String, ByVal AUPAN As String)
            Me.ActivateSapb1LicAsync(ComName, DSCType, AUName, AUPAN, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion goes to RaiseActivateSapb1LicCompleted, not to the FinSys listeners.
        ''' </summary>
        Public Overloads Sub ActivateSapb1LicAsync(ByVal ComName As String, ByVal DSCType As Integer, ByVal AUName As String, ByVal AUPAN As String, ByVal userState As Object)
            If (Me._activateSapb1LicCallback Is Nothing) Then
                Me._activateSapb1LicCallback = AddressOf Me.RaiseActivateSapb1LicCompleted
            End If
            ' Must keep the same argument order as the synchronous ActivateSapb1Lic.
            Me.InvokeAsync("ActivateSapb1Lic", New Object() {ComName, DSCType, AUName, AUPAN}, Me._activateSapb1LicCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on completion of ActivateSapb1LicAsync and passes the outcome to ActivateSapb1Lic
        ''' listeners.
        ''' </summary>
        Private Sub RaiseActivateSapb1LicCompleted(ByVal e As Object)
            ' With no handler, the activation outcome goes unreported.
            If (Not (Me._activateSapb1LicCompletedHandler) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As ActivateSapb1LicCompletedEventHandler = Me._activateSapb1LicCompletedHandler
                If (Not (handler) Is Nothing) Then
                    ' The listener gets the raw outcome, and any fault is found only in Error.
                    handler.Invoke(Me, New ActivateSapb1LicCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Sends AuthHeaderValue and takes two Strings, so it cannot check by DSCType as
        ''' CheckSapb1DSCStatus does.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckSapb1Lic", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckSapb1Lic(ByVal ComName As String, ByVal auPan As String) As Boolean
            ' The second parameter is auPan here but AUPAN in the activate calls. Element names
            ' follow each method's own spelling, and XML compares them case-sensitively.
            Dim results() As Object = Me.Invoke("CheckSapb1Lic", New Object() {ComName, auPan})
            ' The Boolean reply is read from element 0.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts CheckSapb1Lic with userState Nothing.
        ''' </summary>
        Public Overloads Sub CheckSapb1LicAsync(ByVal ComName As String, ByVal auPan As String)
            Me.CheckSapb1LicAsync(ComName, auPan, Nothing)
        End Sub
        
        ''' <summary>
        ''' The async path keeps the same parameter names, so the same auPan element name is sent.
        ''' </summary>
        Public Overloads Sub CheckSapb1LicAsync(ByVal ComName As String, ByVal auPan As String, ByVal userState As Object)
            If (Me._checkSapb1LicCallback Is Nothing) Then
                Me._checkSapb1LicCallback = AddressOf Me.RaiseCheckSapb1LicCompleted
            End If
            ' The argument order ComName, auPan must match the synchronous method.
            Me.InvokeAsync("CheckSapb1Lic", New Object() {ComName, auPan}, Me._checkSapb1LicCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on completion of CheckSapb1LicAsync and passes the outcome to CheckSapb1Lic
        ''' listeners.
        ''' </summary>
        Private Sub RaiseCheckSapb1LicCompleted(ByVal e As Object)
            ' Without a handler, the check result is dropped.
            If (Not (Me._checkSapb1LicCompletedHandler) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As CheckSapb1LicCompletedEventHandler = Me._checkSapb1LicCompletedHandler
                If (Not (handler) Is Nothing) Then
                    ' Cancelled and Error are forwarded so the listener can tell a failed check
                    ' from a False reply.
                    handler.Invoke(Me, New CheckSapb1LicCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Sends AuthHeaderValue. AuthName comes first here, whereas the activate calls lead with
        ''' ComName.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckSapb1DSCStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckSapb1DSCStatus(ByVal AuthName As String, ByVal DSCType As Integer) As Boolean
            ' DSCType is sent as a plain integer, and no range check happens on this side.
            Dim results() As Object = Me.Invoke("CheckSapb1DSCStatus", New Object() {AuthName, DSCType})
            ' A Nothing element would read as False, the same as a negative status.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts CheckSapb1DSCStatus with userState Nothing.
        ''' </summary>
        Public Overloads Sub CheckSapb1DSCStatusAsync(ByVal AuthName As String, ByVal DSCType As Integer)
            Me.CheckSapb1DSCStatusAsync(AuthName, DSCType, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion goes to RaiseCheckSapb1DSCStatusCompleted.
        ''' </summary>
        Public Overloads Sub CheckSapb1DSCStatusAsync(ByVal AuthName As String, ByVal DSCType As Integer, ByVal userState As Object)
            If (Me._checkSapb1DSCStatusCallback Is Nothing) Then
                Me._checkSapb1DSCStatusCallback = AddressOf Me.RaiseCheckSapb1DSCStatusCompleted
            End If
            ' AuthName is sent before DSCType, matching the synchronous order.
            Me.InvokeAsync("CheckSapb1DSCStatus", New Object() {AuthName, DSCType}, Me._checkSapb1DSCStatusCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on completion of CheckSapb1DSCStatusAsync and passes the outcome to
        ''' CheckSapb1DSCStatus listeners.
        ''' </summary>
        Private Sub RaiseCheckSapb1DSCStatusCompleted(ByVal e As Object)
            ' If no listener is set, the status is discarded.
            If (Not (Me._checkSapb1DSCStatusCompletedHandler) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As CheckSapb1DSCStatusCompletedEventHandler = Me._checkSapb1DSCStatusCompletedHandler
                If (Not (handler) Is Nothing) Then
                    ' The status outcome is forwarded unchanged.
                    handler.Invoke(Me, New CheckSapb1DSCStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Sends AuthHeaderValue. It is wired in the same way as ActivateSapb1Lic, but its
        ''' completion uses its own field and event args.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ActivateFinSysLic", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ActivateFinSysLic(ByVal ComName As String, ByVal DSCType As Integer, ByVal AUName As String, ByVal AUPAN As String) As Boolean
            ' Same argument order and wire rules as ActivateSapb1Lic; only the operation name
            ' differs.
            Dim results() As Object = Me.Invoke("ActivateFinSysLic", New Object() {ComName, DSCType, AUName, AUPAN})
            ' The Boolean reply comes from element 0.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts ActivateFinSysLic with userState Nothing.
        ''' </summary>
        Public Overloads Sub ActivateFinSysLicAsync(ByVal ComName As String, ByVal DSCType As Integer, ByVal AUName As String, ByVal AUPAN As String)
            Me.ActivateFinSysLicAsync(ComName, DSCType, AUName, AUPAN, Nothing)
        End Sub
        
        ''' <summary>
        ''' The argument order ComName, DSCType, AUName, AUPAN must match the synchronous method.
        ''' </summary>
        Public Overloads Sub ActivateFinSysLicAsync(ByVal ComName As String, ByVal DSCType As Integer, ByVal AUName As String, ByVal AUPAN As String, ByVal userState As Object)
            If (Me._activateFinSysLicCallback Is Nothing) Then
                Me._activateFinSysLicCallback = AddressOf Me.RaiseActivateFinSysLicCompleted
            End If
            Me.InvokeAsync("ActivateFinSysLic", New Object() {ComName, DSCType, AUName, AUPAN}, Me._activateFinSysLicCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on completion of ActivateFinSysLicAsync and passes the outcome to ActivateFinSysLic
        ''' listeners.
        ''' </summary>
        Private Sub RaiseActivateFinSysLicCompleted(ByVal e As Object)
            ' With no handler, the outcome is dropped.
            If (Not (Me._activateFinSysLicCompletedHandler) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As ActivateFinSysLicCompletedEventHandler = Me._activateFinSysLicCompletedHandler
                If (Not (handler) Is Nothing) Then
                    ' Error, Cancelled and UserState pass through as received.
                    handler.Invoke(Me, New ActivateFinSysLicCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Sends AuthHeaderValue. AuthName is placed before DSCType.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckFinSysDSCStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckFinSysDSCStatus(ByVal AuthName As String, ByVal DSCType As Integer) As Boolean
            ' Same shape as CheckSapb1DSCStatus but sent under a different operation name.
            Dim results() As Object = Me.Invoke("CheckFinSysDSCStatus", New Object() {AuthName, DSCType})
            ' A Nothing element converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts CheckFinSysDSCStatus with userState Nothing.
        ''' </summary>
        Public Overloads Sub CheckFinSysDSCStatusAsync(ByVal AuthName As String, ByVal DSCType As Integer)
            Me.CheckFinSysDSCStatusAsync(AuthName, DSCType, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion goes to RaiseCheckFinSysDSCStatusCompleted.
        ''' </summary>
        Public Overloads Sub CheckFinSysDSCStatusAsync(ByVal AuthName As String, ByVal DSCType As Integer, ByVal userState As Object)
            If (Me._checkFinSysDSCStatusCallback Is Nothing) Then
                Me._checkFinSysDSCStatusCallback = AddressOf Me.RaiseCheckFinSysDSCStatusCompleted
            End If
            Me.InvokeAsync("CheckFinSysDSCStatus", New Object() {AuthName, DSCType}, Me._checkFinSysDSCStatusCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on completion of CheckFinSysDSCStatusAsync and passes the outcome to
        ''' CheckFinSysDSCStatus listeners.
        ''' </summary>
        Private Sub RaiseCheckFinSysDSCStatusCompleted(ByVal e As Object)
            ' No handler means no notice of the result.
            If (Not (Me._checkFinSysDSCStatusCompletedHandler) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As CheckFinSysDSCStatusCompletedEventHandler = Me._checkFinSysDSCStatusCompletedHandler
                If (Not (handler) Is Nothing) Then
                    ' The outcome is forwarded unchanged.
                    handler.Invoke(Me, New CheckFinSysDSCStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Sends AuthHeaderValue. It takes ComName and auPan in that order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckFinSysLic", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckFinSysLic(ByVal ComName As String, ByVal auPan As String) As Boolean
            ' Uses the lower-case auPan element name, as CheckSapb1Lic does.
            Dim results() As Object = Me.Invoke("CheckFinSysLic", New Object() {ComName, auPan})
            ' The Boolean reply comes from element 0.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts CheckFinSysLic with userState Nothing.
        ''' </summary>
        Public Overloads Sub CheckFinSysLicAsync(ByVal ComName As String, ByVal auPan As String)
            Me.CheckFinSysLicAsync(ComName, auPan, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion goes to RaiseCheckFinSysLicCompleted.
        ''' </summary>
        Public Overloads Sub CheckFinSysLicAsync(ByVal ComName As String, ByVal auPan As String, ByVal userState As Object)
            If (Me._checkFinSysLicCallback Is Nothing) Then
                Me._checkFinSysLicCallback = AddressOf Me.RaiseCheckFinSysLicCompleted
            End If
            Me.InvokeAsync("CheckFinSysLic", New Object() {ComName, auPan}, Me._checkFinSysLicCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on completion of CheckFinSysLicAsync and passes the outcome to CheckFinSysLic
        ''' listeners.
        ''' </summary>
        Private Sub RaiseCheckFinSysLicCompleted(ByVal e As Object)
            ' Without a handler, the check result is lost.
            If (Not (Me._checkFinSysLicCompletedHandler) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As CheckFinSysLicCompletedEventHandler = Me._checkFinSysLicCompletedHandler
                If (Not (handler) Is Nothing) Then
                    ' Error must be tested before Results is read.
                    handler.Invoke(Me, New CheckFinSysLicCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Even with no parameters, this still sends AuthHeaderValue because of its SoapHeader
        ''' attribute.
        ''' </summary>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetServer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetServer() As Integer
            ' New Object(-1) {} is a zero-length array, so the request carries an empty wrapper
            ' element with no parameters.
            Dim results() As Object = Me.Invoke("GetServer", New Object(-1) {})
            ' The Integer return comes from element 0, just as the Boolean results do elsewhere.
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' Starts GetServer with userState Nothing.
        ''' </summary>
        Public Overloads Sub GetServerAsync()
            Me.GetServerAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is the only parameter, because the operation itself takes none.
        ''' </summary>
        Public Overloads Sub GetServerAsync(ByVal userState As Object)
            If (Me._getServerCallback Is Nothing) Then
                Me._getServerCallback = AddressOf Me.RaiseGetServerCompleted
            End If
            ' Like the synchronous call, this passes an empty array, not Nothing.
            Me.InvokeAsync("GetServer", New Object(-1) {}, Me._getServerCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on completion of GetServerAsync and passes the outcome to GetServer listeners.
        ''' </summary>
        Private Sub RaiseGetServerCompleted(ByVal e As Object)
            ' If no listener is set, the Integer result is discarded.
            If (Not (Me._getServerCompletedHandler) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(e,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As GetServerCompletedEventHandler = Me._getServerCompletedHandler
                If (Not (handler) Is Nothing) Then
                    ' The Integer sits inside Results, and a Nothing element there would convert
                    ' to 0 if read with CType.
                    handler.Invoke(Me, New GetServerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the other operations here, this one has no SoapHeader attribute, so
        ''' AuthHeaderValue is not sent with it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendAllMail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SendAllMail(ByVal DS As DataSet, ByVal Subject As String, ByVal Body As String)
            ' The DataSet is serialized into the request together with its schema, so the message
            ' grows with every row. Invoke's result array is ignored because the operation returns
            ' nothing.
            Me.Invoke("SendAllMail", New Object() {DS, Subject, Body})
        End Sub
        
        ''' <summary>
        ''' Starts SendAllMail with userState Nothing.
        ''' </summary>
        Public Overloads Sub SendAllMailAsync(ByVal DS As DataSet, ByVal Subject As String, ByVal Body As String)
            Me.SendAllMailAsync(DS, Subject, Body, Nothing)
        End Sub
        
        ''' <summary>
        ''' The same rule on a duplicate non-Nothing userState applies here as for the other
        ''' operations.
        ''' </summary>
        Public Overloads Sub SendAllMailAsync(ByVal DS As DataSet, ByVal Subject As String, ByVal Body As String, ByVal userState As Object)
            If (Me._sendAllMailCallback Is Nothing) Then
                ' Completion for this operation goes to OnSendAllMailCompleted rather than to a
                ' Raise method like the others.
                Me._sendAllMailCallback = AddressOf Me.OnSendAllMailCompleted
            End If
            ' The DataSet, Subject and Body keep the synchronous order. How completion is reported
            ' rests entirely with OnSendAllMailCompleted.
            Me.InvokeAsync("SendAllMail", New Object() {DS, Subject, Body}, Me._sendAllMailCallback, userState)
        End Sub
        
    End Class
    
End Namespace
