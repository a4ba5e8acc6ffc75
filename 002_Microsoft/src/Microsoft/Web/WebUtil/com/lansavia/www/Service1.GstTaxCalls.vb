' Gives callers typed SOAP access to a remote web service through the request machinery inherited
' from SoapHttpClientProtocol, with one group of members per operation. Each operation has a
' blocking function that calls Invoke and casts the first reply value. It also has two async
' overloads that pass the same argument array to InvokeAsync along with a completion callback.
' That callback is a delegate built on first use and kept in a field. Its routine turns the
' framework's InvokeCompletedEventArgs into an operation-specific args object and gives it to the
' handler stored in that operation's handler field. Thirteen of the fifteen operations send the
' AuthHeaderValue SOAP header; CalculateTax and HelloWorld do not.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Microsoft.Web.WebUtil.com.lansavia.www
    
    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Receives VerifyADPAsync outcomes. Only OnVerifyAdpCompleted reads it, and while it is
        ''' Nothing each completion is dropped without building event args.
        ''' </summary>
        Private _verifyADPCompletedHandler As VerifyADPCompletedEventHandler
        
        ''' <summary>
        ''' Read only by OnGstReturnDueDateCompleted. While it is Nothing, GetGSTReturnDueDateAsync
        ''' results are discarded.
        ''' </summary>
        Private _getGSTReturnDueDateCompletedHandler As GetGSTReturnDueDateCompletedEventHandler
        
        ''' <summary>
        ''' Read only by OnActiveYearCompleted. Its field name differs from the operation name
        ''' GetActiveYear.
        ''' </summary>
        Private _activeYearCompletedHandler As GetActiveYearCompletedEventHandler
        
        ''' <summary>
        ''' Target for ChangeCDKeyGSTAsync completions, read by OnChangeCdKeyGstCompleted.
        ''' </summary>
        Private _changeCDKeyGSTCompletedHandler As ChangeCDKeyGSTCompletedEventHandler
        
        ''' <summary>
        ''' Target for CalculateTaxAsync completions, read by OnCalculateTaxCompleted.
        ''' </summary>
        Private _calculateTaxCompletedHandler As CalculateTaxCompletedEventHandler
        
        ''' <summary>
        ''' Target for HelloWorldAsync completions, read by OnHelloWorldCompleted.
        ''' </summary>
        Private _helloWorldCompletedHandler As HelloWorldCompletedEventHandler
        
        ''' <summary>
        ''' Target for GetPublicIPAsync completions, read by OnPublicIpCompleted.
        ''' </summary>
        Private _getPublicIPCompletedHandler As GetPublicIPCompletedEventHandler
        
        ''' <summary>
        ''' Target for CdkeyBlockAsync completions, read by OnCdkeyBlockCompleted.
        ''' </summary>
        Private _cdkeyBlockCompletedHandler As CdkeyBlockCompletedEventHandler
        
        ''' <summary>
        ''' Target for GetPublicPortAsync completions, read by OnPublicPortCompleted.
        ''' </summary>
        Private _getPublicPortCompletedHandler As GetPublicPortCompletedEventHandler
        
        ''' <summary>
        ''' Target for UpdatePublicIPAsync completions, read by OnUpdatePublicIpCompleted. Unlike
        ''' the other handler fields, its name does not end in CompletedHandler.
        ''' </summary>
        Private _publicIpUpdateHandler As UpdatePublicIPCompletedEventHandler
        
        ''' <summary>
        ''' Target for CHKSTAsync completions, read by OnChkstCompleted.
        ''' </summary>
        Private _chkstCompletedHandler As CHKSTCompletedEventHandler
        
        ''' <summary>
        ''' Target for GetOGAsync completions, read by OnOgCompleted.
        ''' </summary>
        Private _getOGCompletedHandler As GetOGCompletedEventHandler
        
        ''' <summary>
        ''' Target for CheckCDKeyGSTAsync completions. Despite the different naming, it is read by
        ''' OnCheckCdKeyGstCompleted.
        ''' </summary>
        Private _cdKeyGstCheckHandler As CheckCDKeyGSTCompletedEventHandler
        
        ''' <summary>
        ''' Target for SendMailwithAttachmentAsync completions, read by OnSendMailCompleted.
        ''' </summary>
        Private _mailAttachmentSendHandler As SendMailwithAttachmentCompletedEventHandler
        
        ''' <summary>
        ''' Target for BindPatchProductMasterAsync completions, read by OnBindPatchProductCompleted.
        ''' </summary>
        Private _bindPatchProductCompletedHandler As BindPatchProductMasterCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/VerifyADP", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function VerifyADP(ByVal CDKey As String) As System.Data.DataSet
            ' Invoke sends CDKey as the only child of the wrapped VerifyADP request, with the
            ' AuthHeaderValue member as a SOAP header. It blocks until the reply arrives and
            ' returns the reply values as an object array. A SOAP fault is raised as an exception
            ' instead of being returned.
            Dim results() As Object = Me.Invoke("VerifyADP", New Object() {CDKey})
            ' Element 0 is the operation's single return value. CType throws InvalidCastException
            ' if that object is not a DataSet, and a missing result comes back as Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub VerifyADPAsync(ByVal CDKey As String)
            ' Forwards with userState Nothing, so the completion args carry no caller token. Use
            ' the longer overload to tell overlapping calls apart.
            Me.VerifyADPAsync(CDKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub VerifyADPAsync(ByVal CDKey As String, ByVal userState As Object)
            ' The delegate is created on the first async call and then reused, so every VerifyADP
            ' completion on this proxy goes through OnVerifyAdpCompleted.
            If (Me._verifyAdpCallback Is Nothing) Then
                Me._verifyAdpCallback = AddressOf Me.OnVerifyAdpCompleted
            End If
            ' InvokeAsync returns at once. When a reply, fault or cancellation arrives, the
            ' framework calls the stored callback with an InvokeCompletedEventArgs, posted through
            ' the synchronization context that was current when the call started.
            Me.InvokeAsync("VerifyADP", New Object() {CDKey}, Me._verifyAdpCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion routine for VerifyADP. It casts the untyped argument, wraps its parts in
        ''' VerifyADPCompletedEventArgs, and calls the registered handler with this proxy as sender.
        ''' </summary>
        Private Sub OnVerifyAdpCompleted(ByVal arg As Object)
            ' With no handler registered, the outcome is discarded, including any Error it
            ' carries.
            If (Me._verifyADPCompletedHandler IsNot Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The handler is read into a local, so the null check and the call below act on
                ' one value even if the field changes on another thread in between.
                Dim handler As VerifyADPCompletedEventHandler = Me._verifyADPCompletedHandler
                If (handler IsNot Nothing) Then
                    ' Results, Error, Cancelled and UserState are passed on unchanged. A failed
                    ' call reaches the handler through Error and Cancelled, not as an exception
                    ' thrown here.
                    handler.Invoke(Me, New VerifyADPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetGSTReturnDueDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function GetGSTReturnDueDate(ByVal ReturnTypeCode As String, ByVal FYear As Integer, ByVal MonthId As Integer) As String
            ' Invoke matches array values to this method's parameters by position, so the array
            ' must keep their order. Putting MonthId before FYear would send each value under the
            ' other's element name, and since both are Integers nothing would flag it.
            Dim results() As Object = Me.Invoke("GetGSTReturnDueDate", New Object() {ReturnTypeCode, FYear, MonthId})
            ' The due date comes back as a plain string with no parsing. A missing value yields
            ' Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetGSTReturnDueDateAsync(ByVal ReturnTypeCode As String, ByVal FYear As Integer, ByVal MonthId As Integer)
            ' Adds a Nothing userState and otherwise passes the three arguments through unchanged.
            Me.GetGSTReturnDueDateAsync(ReturnTypeCode, FYear, MonthId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetGSTReturnDueDateAsync(ByVal ReturnTypeCode As String, ByVal FYear As Integer, ByVal MonthId As Integer, ByVal userState As Object)
            ' Built once per proxy instance and reused by every later GetGSTReturnDueDateAsync
            ' call.
            If (Me._gstReturnDueDateCallback Is Nothing) Then
                Me._gstReturnDueDateCallback = AddressOf Me.OnGstReturnDueDateCompleted
            End If
            ' The argument array must match the blocking GetGSTReturnDueDate call element for
            ' element, because both send the same wrapped request.
            Me.InvokeAsync("GetGSTReturnDueDate", New Object() {ReturnTypeCode, FYear, MonthId}, Me._gstReturnDueDateCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the framework's completion data into GetGSTReturnDueDateCompletedEventArgs for the
        ''' registered handler.
        ''' </summary>
        Private Sub OnGstReturnDueDateCompleted(ByVal arg As Object)
            ' Without a handler the reply, or its error, is dropped.
            If (Me._getGSTReturnDueDateCompletedHandler IsNot Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Local copy so the checked handler and the invoked handler are the same delegate.
                Dim handler As GetGSTReturnDueDateCompletedEventHandler = Me._getGSTReturnDueDateCompletedHandler
                If (handler IsNot Nothing) Then
                    ' The four completion values are forwarded as received, with this proxy as
                    ' sender.
                    handler.Invoke(Me, New GetGSTReturnDueDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetActiveYear", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function GetActiveYear(ByVal Cdkey As String, ByVal RegKey As String) As ActData
            ' Sends Cdkey then RegKey, in that order, with the auth header, and waits for the
            ' reply.
            Dim results() As Object = Me.Invoke("GetActiveYear", New Object() {Cdkey, RegKey})
            ' The reply body has been deserialised into an ActData instance. Any other object type
            ' makes CType throw InvalidCastException.
            Return CType(results(0),ActData)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetActiveYearAsync(ByVal Cdkey As String, ByVal RegKey As String)
            ' Forwards both keys with a Nothing userState.
            Me.GetActiveYearAsync(Cdkey, RegKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetActiveYearAsync(ByVal Cdkey As String, ByVal RegKey As String, ByVal userState As Object)
            ' Lazily creates the shared callback for GetActiveYear completions.
            If (Me._activeYearCallback Is Nothing) Then
                Me._activeYearCallback = AddressOf Me.OnActiveYearCompleted
            End If
            ' Sends the same two-element array as the blocking call, in the same order.
            Me.InvokeAsync("GetActiveYear", New Object() {Cdkey, RegKey}, Me._activeYearCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the completion data in GetActiveYearCompletedEventArgs for the registered handler.
        ''' </summary>
        Private Sub OnActiveYearCompleted(ByVal arg As Object)
            If (Me._activeYearCompletedHandler IsNot Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Reads the field once into a local so the null check and the call use one value.
                Dim handler As GetActiveYearCompletedEventHandler = Me._activeYearCompletedHandler
                If (handler IsNot Nothing) Then
                    ' Results, Error, Cancelled and UserState pass through untouched.
                    handler.Invoke(Me, New GetActiveYearCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ChangeCDKeyGST", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function ChangeCDKeyGST(ByVal UserID As String, ByVal Pwd As String, ByVal email As String, ByVal CDKey As String, ByVal NewCDKey As String, ByVal RegID As String) As Integer
            ' Six strings go out in this fixed order: UserID, Pwd, email, CDKey, NewCDKey, RegID.
            ' Swapping CDKey and NewCDKey would send the keys under each other's element names.
            Dim results() As Object = Me.Invoke("ChangeCDKeyGST", New Object() {UserID, Pwd, email, CDKey, NewCDKey, RegID})
            ' CType(Nothing, Integer) gives 0, so a reply with no value reads the same as an
            ' explicit 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ChangeCDKeyGSTAsync(ByVal UserID As String, ByVal Pwd As String, ByVal email As String, ByVal CDKey As String, ByVal NewCDKey As String, ByVal RegID As String)
            ' Passes all six strings through and adds a Nothing userState.
            Me.ChangeCDKeyGSTAsync(UserID, Pwd, email, CDKey, NewCDKey, RegID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ChangeCDKeyGSTAsync(ByVal UserID As String, ByVal Pwd As String, ByVal email As String, ByVal CDKey As String, ByVal NewCDKey As String, ByVal RegID As String, ByVal userState As Object)
            ' Creates the shared completion delegate only on the first ChangeCDKeyGSTAsync call.
            If (Me._changeCdKeyGstCallback Is Nothing) Then
                Me._changeCdKeyGstCallback = AddressOf Me.OnChangeCdKeyGstCompleted
            End If
            ' The argument order must stay identical to the blocking ChangeCDKeyGST call.
            Me.InvokeAsync("ChangeCDKeyGST", New Object() {UserID, Pwd, email, CDKey, NewCDKey, RegID}, Me._changeCdKeyGstCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the completion data into ChangeCDKeyGSTCompletedEventArgs for the registered
        ''' handler.
        ''' </summary>
        Private Sub OnChangeCdKeyGstCompleted(ByVal arg As Object)
            If (Me._changeCDKeyGSTCompletedHandler IsNot Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As ChangeCDKeyGSTCompletedEventHandler = Me._changeCDKeyGSTCompletedHandler
                If (handler IsNot Nothing) Then
                    ' Forwards all four completion values and this proxy as sender.
                    handler.Invoke(Me, New ChangeCDKeyGSTCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CalculateTax", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CalculateTax(ByVal txtSalary As Double, ByVal txtIFHProperty As Double, ByVal txtBIncome As Double, ByVal txtOthers As Double, ByVal txtOtherIncome As Double, ByVal txtDUs80 As Double, ByVal txtChild As Double, ByVal txtParent As Double, ByVal txtOtherDeduction As Double, ByVal txt20Tax As Double, ByVal txt10Tax As Double, ByVal txtSOWSTTaxpaid As Double, ByVal txtWFCountries As Double, ByVal txtAIncome As String, ByVal rdoLstStatus As String, ByVal rdoLstComType As String, ByVal rdoIndstatus As String, ByVal FYear As Double, ByVal Ded80TTA As Double, ByVal TurnOver As Integer) As String
            ' Sends twenty values by position: fifteen Doubles, four Strings and TurnOver as an
            ' Integer. No auth header is attached, since this method lacks SoapHeaderAttribute.
            ' Inserting a parameter anywhere shifts every later value onto the wrong element
            ' unless the array changes too.
            Dim results() As Object = Me.Invoke("CalculateTax", New Object() {txtSalary, txtIFHProperty, txtBIncome, txtOthers, txtOtherIncome, txtDUs80, txtChild, txtParent, txtOtherDeduction, txt20Tax, txt10Tax, txtSOWSTTaxpaid, txtWFCountries, txtAIncome, rdoLstStatus, rdoLstComType, rdoIndstatus, FYear, Ded80TTA, TurnOver})
            ' The result is returned as the service's raw string. Nothing in this method parses it
            ' into numbers.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CalculateTaxAsync(ByVal txtSalary As Double, ByVal txtIFHProperty As Double, ByVal txtBIncome As Double, ByVal txtOthers As Double, ByVal txtOtherIncome As Double, ByVal txtDUs80 As Double, ByVal txtChild As Double, ByVal txtParent As Double, ByVal txtOtherDeduction As Double, ByVal txt20Tax As Double, ByVal txt10Tax As Double, ByVal txtSOWSTTaxpaid As Double, ByVal txtWFCountries As Double, ByVal txtAIncome As String, ByVal rdoLstStatus As String, ByVal rdoLstComType As String, ByVal rdoIndstatus As String, ByVal FYear As Double, ByVal Ded80TTA As Double, ByVal TurnOver As Integer)
            ' Passes all twenty values through unchanged and adds a Nothing userState.
            Me.CalculateTaxAsync(txtSalary, txtIFHProperty, txtBIncome, txtOthers, txtOtherIncome, txtDUs80, txtChild, txtParent, txtOtherDeduction, txt20Tax, txt10Tax, txtSOWSTTaxpaid, txtWFCountries, txtAIncome, rdoLstStatus, rdoLstComType, rdoIndstatus, FYear, Ded80TTA, TurnOver, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CalculateTaxAsync(ByVal txtSalary As Double, ByVal txtIFHProperty As Double, ByVal txtBIncome As Double, ByVal txtOthers As Double, ByVal txtOtherIncome As Double, ByVal txtDUs80 As Double, ByVal txtChild As Double, ByVal txtParent As Double, ByVal txtOtherDeduction As Double, ByVal txt20Tax As Double, ByVal txt10Tax As Double, ByVal txtSOWSTTaxpaid As Double, ByVal txtWFCountries As Double, ByVal txtAIncome As String, ByVal rdoLstStatus As String, ByVal rdoLstComType As String, ByVal rdoIndstatus As String, ByVal FYear As Double, ByVal Ded80TTA As Double, ByVal TurnOver As Integer, ByVal userState As Object)
            ' The CalculateTax callback delegate is created once and reused afterwards.
            If (Me._calculateTaxCallback Is Nothing) Then
                Me._calculateTaxCallback = AddressOf Me.OnCalculateTaxCompleted
            End If
            ' This array must list the same twenty values in the same order as the blocking
            ' CalculateTax call.
            Me.InvokeAsync("CalculateTax", New Object() {txtSalary, txtIFHProperty, txtBIncome, txtOthers, txtOtherIncome, txtDUs80, txtChild, txtParent, txtOtherDeduction, txt20Tax, txt10Tax, txtSOWSTTaxpaid, txtWFCountries, txtAIncome, rdoLstStatus, rdoLstComType, rdoIndstatus, FYear, Ded80TTA, TurnOver}, Me._calculateTaxCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the completion data in CalculateTaxCompletedEventArgs for the registered handler.
        ''' </summary>
        Private Sub OnCalculateTaxCompleted(ByVal arg As Object)
            If (Me._calculateTaxCompletedHandler IsNot Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Takes a local copy of the handler so it cannot change between the check and the
                ' call.
                Dim handler As CalculateTaxCompletedEventHandler = Me._calculateTaxCompletedHandler
                If (handler IsNot Nothing) Then
                    ' Error and Cancelled travel alongside Results; nothing is thrown here.
                    handler.Invoke(Me, New CalculateTaxCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HelloWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function HelloWorld() As String
            ' New Object(-1) {} declares an upper bound of -1, which makes a zero-length array,
            ' matching an operation with no parameters. No auth header is sent.
            Dim results() As Object = Me.Invoke("HelloWorld", New Object(-1) {})
            ' Returns the single reply string, or Nothing if the reply holds no value.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HelloWorldAsync()
            ' Forwards with a Nothing userState.
            Me.HelloWorldAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HelloWorldAsync(ByVal userState As Object)
            ' Creates the HelloWorld completion delegate on first use only.
            If (Me._helloWorldCallback Is Nothing) Then
                Me._helloWorldCallback = AddressOf Me.OnHelloWorldCompleted
            End If
            ' Uses the same empty argument array as the blocking call.
            Me.InvokeAsync("HelloWorld", New Object(-1) {}, Me._helloWorldCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps completion data in HelloWorldCompletedEventArgs for the registered handler.
        ''' </summary>
        Private Sub OnHelloWorldCompleted(ByVal arg As Object)
            If (Me._helloWorldCompletedHandler IsNot Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As HelloWorldCompletedEventHandler = Me._helloWorldCompletedHandler
                If (handler IsNot Nothing) Then
                    ' Forwards all four completion values unchanged.
                    handler.Invoke(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPublicIP", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function GetPublicIP(ByVal CDKey As String) As String
            ' Sends CDKey with the auth header and blocks for the reply.
            Dim results() As Object = Me.Invoke("GetPublicIP", New Object() {CDKey})
            ' The address text is returned exactly as the service sent it, with no parsing or
            ' validation.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPublicIPAsync(ByVal CDKey As String)
            ' Forwards CDKey with a Nothing userState.
            Me.GetPublicIPAsync(CDKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPublicIPAsync(ByVal CDKey As String, ByVal userState As Object)
            ' Lazily builds the GetPublicIP callback, which later calls reuse.
            If (Me._publicIpCallback Is Nothing) Then
                Me._publicIpCallback = AddressOf Me.OnPublicIpCompleted
            End If
            ' Same one-element array as the blocking GetPublicIP call.
            Me.InvokeAsync("GetPublicIP", New Object() {CDKey}, Me._publicIpCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Converts completion data into GetPublicIPCompletedEventArgs for the registered handler.
        ''' </summary>
        Private Sub OnPublicIpCompleted(ByVal arg As Object)
            If (Me._getPublicIPCompletedHandler IsNot Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As GetPublicIPCompletedEventHandler = Me._getPublicIPCompletedHandler
                If (handler IsNot Nothing) Then
                    ' Forwards Results, Error, Cancelled and UserState unchanged, with this proxy
                    ' as sender.
                    handler.Invoke(Me, New GetPublicIPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CdkeyBlock", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function CdkeyBlock(ByVal CDKey As String) As String
            ' Sends CDKey as the only element, with the auth header.
            Dim results() As Object = Me.Invoke("CdkeyBlock", New Object() {CDKey})
            ' Returns the reply string unchanged, or Nothing when absent.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CdkeyBlockAsync(ByVal CDKey As String)
            ' Forwards CDKey with a Nothing userState.
            Me.CdkeyBlockAsync(CDKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CdkeyBlockAsync(ByVal CDKey As String, ByVal userState As Object)
            ' The CdkeyBlock completion delegate is built once per proxy instance.
            If (Me._cdkeyBlockCallback Is Nothing) Then
                Me._cdkeyBlockCallback = AddressOf Me.OnCdkeyBlockCompleted
            End If
            ' Mirrors the blocking call's argument array.
            Me.InvokeAsync("CdkeyBlock", New Object() {CDKey}, Me._cdkeyBlockCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps completion data in CdkeyBlockCompletedEventArgs for the registered handler.
        ''' </summary>
        Private Sub OnCdkeyBlockCompleted(ByVal arg As Object)
            If (Me._cdkeyBlockCompletedHandler IsNot Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As CdkeyBlockCompletedEventHandler = Me._cdkeyBlockCompletedHandler
                If (handler IsNot Nothing) Then
                    ' Forwards the four completion values as received.
                    handler.Invoke(Me, New CdkeyBlockCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPublicPort", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function GetPublicPort(ByVal CDKey As String) As String
            ' Sends CDKey with the auth header and waits for the reply.
            Dim results() As Object = Me.Invoke("GetPublicPort", New Object() {CDKey})
            ' The port comes back as a string, not a number, so callers must convert it
            ' themselves.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPublicPortAsync(ByVal CDKey As String)
            ' Forwards CDKey with a Nothing userState.
            Me.GetPublicPortAsync(CDKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPublicPortAsync(ByVal CDKey As String, ByVal userState As Object)
            ' Creates the GetPublicPort callback only when it does not exist yet.
            If (Me._publicPortCallback Is Nothing) Then
                Me._publicPortCallback = AddressOf Me.OnPublicPortCompleted
            End If
            ' Same argument array as the blocking GetPublicPort call.
            Me.InvokeAsync("GetPublicPort", New Object() {CDKey}, Me._publicPortCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps completion data in GetPublicPortCompletedEventArgs for the registered handler.
        ''' </summary>
        Private Sub OnPublicPortCompleted(ByVal arg As Object)
            If (Me._getPublicPortCompletedHandler IsNot Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As GetPublicPortCompletedEventHandler = Me._getPublicPortCompletedHandler
                If (handler IsNot Nothing) Then
                    ' Forwards all completion values, with this proxy as sender.
                    handler.Invoke(Me, New GetPublicPortCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdatePublicIP", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function UpdatePublicIP(ByVal CDKey As String, ByVal PublicIP As String) As Integer
            ' Sends CDKey first and PublicIP second. Reversing them would send each string under
            ' the other's element name without any error.
            Dim results() As Object = Me.Invoke("UpdatePublicIP", New Object() {CDKey, PublicIP})
            ' An absent integer reply converts to 0 through CType(Nothing, Integer).
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdatePublicIPAsync(ByVal CDKey As String, ByVal PublicIP As String)
            ' Forwards both strings with a Nothing userState.
            Me.UpdatePublicIPAsync(CDKey, PublicIP, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdatePublicIPAsync(ByVal CDKey As String, ByVal PublicIP As String, ByVal userState As Object)
            ' Builds the UpdatePublicIP completion delegate on the first async call.
            If (Me._updatePublicIpCallback Is Nothing) Then
                Me._updatePublicIpCallback = AddressOf Me.OnUpdatePublicIpCompleted
            End If
            ' The two-element array keeps the blocking call's order.
            Me.InvokeAsync("UpdatePublicIP", New Object() {CDKey, PublicIP}, Me._updatePublicIpCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Reads _publicIpUpdateHandler and wraps the completion data in
        ''' UpdatePublicIPCompletedEventArgs.
        ''' </summary>
        Private Sub OnUpdatePublicIpCompleted(ByVal arg As Object)
            If (Me._publicIpUpdateHandler IsNot Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As UpdatePublicIPCompletedEventHandler = Me._publicIpUpdateHandler
                If (handler IsNot Nothing) Then
                    ' Forwards Results, Error, Cancelled and UserState untouched.
                    handler.Invoke(Me, New UpdatePublicIPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CHKST", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function CHKST() As Boolean
            ' Empty argument array, as CHKST has no parameters, but the auth header is still sent.
            Dim results() As Object = Me.Invoke("CHKST", New Object(-1) {})
            ' CType(Nothing, Boolean) yields False, so a reply with no value reads as False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CHKSTAsync()
            ' Forwards with a Nothing userState.
            Me.CHKSTAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CHKSTAsync(ByVal userState As Object)
            ' Creates the CHKST callback once and reuses it for later calls.
            If (Me._chkstCallback Is Nothing) Then
                Me._chkstCallback = AddressOf Me.OnChkstCompleted
            End If
            ' Uses the same empty array as the blocking call.
            Me.InvokeAsync("CHKST", New Object(-1) {}, Me._chkstCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps completion data in CHKSTCompletedEventArgs for the registered handler.
        ''' </summary>
        Private Sub OnChkstCompleted(ByVal arg As Object)
            If (Me._chkstCompletedHandler IsNot Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As CHKSTCompletedEventHandler = Me._chkstCompletedHandler
                If (handler IsNot Nothing) Then
                    ' Forwards the four completion values unchanged.
                    handler.Invoke(Me, New CHKSTCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOG", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function GetOG(ByVal str As String) As String
            ' Sends str as the only element, with the auth header.
            Dim results() As Object = Me.Invoke("GetOG", New Object() {str})
            ' Returns the reply string as is, or Nothing when absent.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetOGAsync(ByVal str As String)
            ' Forwards str with a Nothing userState.
            Me.GetOGAsync(str, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetOGAsync(ByVal str As String, ByVal userState As Object)
            ' The GetOG completion delegate is built lazily and then shared.
            If (Me._ogCallback Is Nothing) Then
                Me._ogCallback = AddressOf Me.OnOgCompleted
            End If
            ' Same one-element array as the blocking GetOG call.
            Me.InvokeAsync("GetOG", New Object() {str}, Me._ogCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps completion data in GetOGCompletedEventArgs for the registered handler.
        ''' </summary>
        Private Sub OnOgCompleted(ByVal arg As Object)
            If (Me._getOGCompletedHandler IsNot Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As GetOGCompletedEventHandler = Me._getOGCompletedHandler
                If (handler IsNot Nothing) Then
                    ' Forwards Results, Error, Cancelled and UserState, with this proxy as sender.
                    handler.Invoke(Me, New GetOGCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckCDKeyGST", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckCDKeyGST(ByVal CdKey As String) As Boolean
            ' Sends CdKey with the auth header. The order in which the attributes are listed does
            ' not change the request.
            Dim results() As Object = Me.Invoke("CheckCDKeyGST", New Object() {CdKey})
            ' A reply with no value becomes False through CType(Nothing, Boolean).
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckCDKeyGSTAsync(ByVal CdKey As String)
            ' Forwards CdKey with a Nothing userState.
            Me.CheckCDKeyGSTAsync(CdKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckCDKeyGSTAsync(ByVal CdKey As String, ByVal userState As Object)
            ' Creates the CheckCDKeyGST callback only on first use.
            If (Me._checkCdKeyGstCallback Is Nothing) Then
                Me._checkCdKeyGstCallback = AddressOf Me.OnCheckCdKeyGstCompleted
            End If
            ' Mirrors the blocking call's one-element array.
            Me.InvokeAsync("CheckCDKeyGST", New Object() {CdKey}, Me._checkCdKeyGstCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Reads _cdKeyGstCheckHandler and wraps completion data in
        ''' CheckCDKeyGSTCompletedEventArgs.
        ''' </summary>
        Private Sub OnCheckCdKeyGstCompleted(ByVal arg As Object)
            If (Me._cdKeyGstCheckHandler IsNot Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As CheckCDKeyGSTCompletedEventHandler = Me._cdKeyGstCheckHandler
                If (handler IsNot Nothing) Then
                    ' Forwards the four completion values unchanged.
                    handler.Invoke(Me, New CheckCDKeyGSTCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SendMailwithAttachment", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped),  _
         System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>  _
        Public Function SendMailwithAttachment(ByVal From As String, ByVal ToString As String, ByVal Subject As String, ByVal Body As String) As String
            ' Inside this method, ToString names the second parameter and hides the inherited
            ' ToString method. The four strings are sent in the order From, ToString, Subject,
            ' Body.
            Dim results() As Object = Me.Invoke("SendMailwithAttachment", New Object() {From, ToString, Subject, Body})
            ' Returns the service's reply string unchanged.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SendMailwithAttachmentAsync(ByVal From As String, ByVal ToString As String, ByVal Subject As String, ByVal Body As String)
            ' Forwards all four strings with a Nothing userState.
            Me.SendMailwithAttachmentAsync(From, ToString, Subject, Body, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendMailwithAttachmentAsync(ByVal From As String, ByVal ToString As String, ByVal Subject As String, ByVal Body As String, ByVal userState As Object)
            ' The SendMailwithAttachment completion delegate is created once and then reused.
            If (Me._sendMailCallback Is Nothing) Then
                Me._sendMailCallback = AddressOf Me.OnSendMailCompleted
            End If
            ' The four-element array keeps the same order as the blocking call.
            Me.InvokeAsync("SendMailwithAttachment", New Object() {From, ToString, Subject, Body}, Me._sendMailCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Reads _mailAttachmentSendHandler and wraps completion data in
        ''' SendMailwithAttachmentCompletedEventArgs.
        ''' </summary>
        Private Sub OnSendMailCompleted(ByVal arg As Object)
            If (Me._mailAttachmentSendHandler IsNot Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As SendMailwithAttachmentCompletedEventHandler = Me._mailAttachmentSendHandler
                If (handler IsNot Nothing) Then
                    ' Forwards Results, Error, Cancelled and UserState as received.
                    handler.Invoke(Me, New SendMailwithAttachmentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/BindPatchProductMaster", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function BindPatchProductMaster() As System.Data.DataSet
            ' Takes no arguments but sends the auth header, and blocks until the reply is
            ' deserialised.
            Dim results() As Object = Me.Invoke("BindPatchProductMaster", New Object(-1) {})
            ' Element 0 must be a DataSet, or CType throws InvalidCastException. A missing value
            ' yields Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub BindPatchProductMasterAsync()
            ' Forwards with a Nothing userState.
            Me.BindPatchProductMasterAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub BindPatchProductMasterAsync(ByVal userState As Object)
            ' Builds the BindPatchProductMaster callback on first use only.
            If (Me._bindPatchProductCallback Is Nothing) Then
                Me._bindPatchProductCallback = AddressOf Me.OnBindPatchProductCompleted
            End If
            ' Same empty argument array as the blocking call.
            Me.InvokeAsync("BindPatchProductMaster", New Object(-1) {}, Me._bindPatchProductCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps completion data in BindPatchProductMasterCompletedEventArgs for the registered
        ''' handler.
        ''' </summary>
        Private Sub OnBindPatchProductCompleted(ByVal arg As Object)
            If (Me._bindPatchProductCompletedHandler IsNot Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A local copy keeps the checked handler and the invoked handler the same.
                Dim handler As BindPatchProductMasterCompletedEventHandler = Me._bindPatchProductCompletedHandler
                If (handler IsNot Nothing) Then
                    ' Forwards the four completion values, with this proxy as sender.
                    handler.Invoke(Me, New BindPatchProductMasterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
    End Class
    
End Namespace
