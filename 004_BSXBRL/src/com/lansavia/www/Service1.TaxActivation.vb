' Client-side SOAP proxy methods that call a remote tax and activation web service. Each operation
' has a blocking form and an event-based asynchronous form. The blocking form passes a method name
' and an argument array to the inherited Invoke, then casts the first returned value to the
' declared type. The asynchronous form creates a completion callback once, caches it, and hands it
' to InvokeAsync with the same argument array; the callback wraps the InvokeCompletedEventArgs in
' an operation-specific event args object and raises it through a handler delegate field. The sync
' and async forms of each operation fetch the same name from
' AppHelpers.ManifestDataHolder.GetString2 using the same numeric key, and Option Strict Off lets
' the CType casts of the returned Object values convert at run time.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.lansavia.www
    
    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Handler raised by OnCustomerIdCompleted when an asynchronous getCustomerID call
        ''' finishes; while it is Nothing, completed replies are discarded without being examined.
        ''' </summary>
        Private _customerIdCompleted As getCustomerIDCompletedEventHandler
        
        ''' <summary>
        ''' Handler for finished VerifyADPAsync calls; the DataSet reply reaches callers only
        ''' through this delegate.
        ''' </summary>
        Private _verifyAdpCompleted As VerifyADPCompletedEventHandler
        
        ''' <summary>
        ''' Handler for finished GetGSTReturnDueDateAsync calls; read twice by
        ''' OnGstReturnDueDateCompleted, once to skip work and once into a local copy.
        ''' </summary>
        Private _getGstReturnDueDateCompletedHandler As GetGSTReturnDueDateCompletedEventHandler
        
        ''' <summary>
        ''' Handler for finished GetActiveYearAsync calls; its event args carry the ActData reply.
        ''' </summary>
        Private _activeYearCompleted As GetActiveYearCompletedEventHandler
        
        ''' <summary>
        ''' Handler for finished ChangeCDKeyGSTAsync calls; its event args carry the Integer reply.
        ''' </summary>
        Private _changeCdKeyGstCompleted As ChangeCDKeyGSTCompletedEventHandler
        
        ''' <summary>
        ''' Handler for finished CalculateTaxAsync calls, which use the 26-argument form of the tax
        ''' request.
        ''' </summary>
        Private _calculateTaxCompleted As CalculateTaxCompletedEventHandler
        
        ''' <summary>
        ''' Handler for finished CalculateTaxoldAsync calls, which use the 20-argument form; it is
        ''' separate from the CalculateTax handler, so each form needs its own subscriber.
        ''' </summary>
        Private _calculateTaxOldCompletedHandler As CalculateTaxoldCompletedEventHandler
        
        ''' <summary>
        ''' Handler for finished HelloWorldAsync calls, the only operation here that sends no
        ''' arguments.
        ''' </summary>
        Private _helloWorldCompleted As HelloWorldCompletedEventHandler
        
        ''' <summary>
        ''' Handler for finished getActivationDateAsync calls; its event args carry the Integer
        ''' reply.
        ''' </summary>
        Private _activationDateCompleted As getActivationDateCompletedEventHandler
        
        ''' <summary>
        ''' Handler for finished UploadBannerAsync calls.
        ''' </summary>
        Private _uploadBannerCompleted As UploadBannerCompletedEventHandler
        
        ''' <summary>
        ''' Handler for finished GetBannerAsync calls; its event args carry the BannerDetail reply.
        ''' </summary>
        Private _bannerCompleted As GetBannerCompletedEventHandler
        
        ''' <summary>
        ''' Handler for finished GetPublicIPAsync calls.
        ''' </summary>
        Private _getPublicIpCompletedHandler As GetPublicIPCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getCustomerID", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>
        Public Function getCustomerID(ByVal CDKey As String) As String
            ' Invoke finds the proxy method by the name GetString2 returns, so that name must
            ' match a method in this class that carries SoapDocumentMethodAttribute. The
            ' SoapHeader attribute makes the request also carry the AuthHeaderValue member as a
            ' SOAP header.
            Dim results() As Object = Me.Invoke(AppHelpers.ManifestDataHolder.GetString2(608805), New Object() {CDKey})
            ' Invoke returns the return value first, followed by any out parameters, so index 0 is
            ' the service's answer. With Option Strict Off, a Nothing reply converts to Nothing
            ' rather than throwing.
            Return CType(results(0), String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getCustomerIDAsync(ByVal CDKey As String)
            ' Passes Nothing as userState, so the completion args report UserState as Nothing and
            ' callers cannot tell overlapping calls apart by state.
            Me.getCustomerIDAsync(CDKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getCustomerIDAsync(ByVal CDKey As String, ByVal userState As Object)
            ' The callback is created on the first asynchronous call and reused for every later
            ' one. It must be assigned before InvokeAsync runs, because InvokeAsync receives the
            ' field's current value.
            If (Me._completedCallback036 Is Nothing) Then
                Me._completedCallback036 = AddressOf Me.OnCustomerIdCompleted
            End If
            ' Returns at once. The reply arrives later through OnCustomerIdCompleted, which
            ' InvokeAsync posts to the synchronization context that was current when this call
            ' began.
            Me.InvokeAsync(AppHelpers.ManifestDataHolder.GetString2(608805), New Object() {CDKey}, Me._completedCallback036, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback: arg is the InvokeCompletedEventArgs built by InvokeAsync, holding
        ''' the raw results array, any error, the cancelled flag and the caller's userState.
        ''' </summary>
        Private Sub OnCustomerIdCompleted(ByVal arg As Object)
            ' When no handler is attached, the cast and the wrapper allocation are skipped
            ' entirely.
            If (Not (Me._customerIdCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copying the field into a local means the delegate invoked is exactly the one
                ' tested, even if another thread clears the field between the check and the call.
                Dim handler As getCustomerIDCompletedEventHandler = Me._customerIdCompleted
                If (Not (handler) Is Nothing) Then
                    ' The results array is passed on unread, and a failure arrives as
                    ' invokeArgs.Error inside the event args. Nothing is thrown on this path.
                    handler.Invoke(Me, New getCustomerIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/VerifyADP", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>
        Public Function VerifyADP(ByVal CDKey As String) As System.Data.DataSet
            ' Takes the same single key argument as getCustomerID but expects a serialized DataSet
            ' in reply.
            Dim results() As Object = Me.Invoke(AppHelpers.ManifestDataHolder.GetString2(608832), New Object() {CDKey})
            ' CType throws InvalidCastException if the first result is not a DataSet; a Nothing
            ' result comes back as Nothing.
            Return CType(results(0), System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub VerifyADPAsync(ByVal CDKey As String)
            ' Forwards with a Nothing userState; the request itself is identical to the
            ' two-argument overload.
            Me.VerifyADPAsync(CDKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub VerifyADPAsync(ByVal CDKey As String, ByVal userState As Object)
            ' The cached delegate points at OnVerifyAdpCompleted, so every VerifyADPAsync
            ' completion goes through that one method.
            If (Me._completedCallback037 Is Nothing) Then
                Me._completedCallback037 = AddressOf Me.OnVerifyAdpCompleted
            End If
            ' Uses the same GetString2 key as VerifyADP, so the blocking and asynchronous forms
            ' reach the same operation.
            Me.InvokeAsync(AppHelpers.ManifestDataHolder.GetString2(608832), New Object() {CDKey}, Me._completedCallback037, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the finished VerifyADP call for VerifyADPCompletedEventArgs; the DataSet stays
        ''' inside Results until the event args expose it.
        ''' </summary>
        Private Sub OnVerifyAdpCompleted(ByVal arg As Object)
            If (Not (Me._verifyAdpCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As VerifyADPCompletedEventHandler = Me._verifyAdpCompleted
                ' The local copy is tested again because the field may have changed after the
                ' outer check.
                If (Not (handler) Is Nothing) Then
                    handler.Invoke(Me, New VerifyADPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetGSTReturnDueDate", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>
        Public Function GetGSTReturnDueDate(ByVal ReturnTypeCode As String, ByVal FYear As Integer, ByVal MonthId As Integer) As String
            ' Sends three arguments in this order: the return type code as a String, then the year
            ' and the month as Integer. The order matters because Invoke maps arguments to the
            ' method's parameters by position.
            Dim results() As Object = Me.Invoke(AppHelpers.ManifestDataHolder.GetString2(608851), New Object() {ReturnTypeCode, FYear, MonthId})
            ' The due date comes back as a String, not as a date type, so any parsing is up to the
            ' caller.
            Return CType(results(0), String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetGSTReturnDueDateAsync(ByVal ReturnTypeCode As String, ByVal FYear As Integer, ByVal MonthId As Integer)
            ' Passes Nothing as the final userState argument, after the three request values.
            Me.GetGSTReturnDueDateAsync(ReturnTypeCode, FYear, MonthId, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetGSTReturnDueDateAsync(ByVal ReturnTypeCode As String, ByVal FYear As Integer, ByVal MonthId As Integer, ByVal userState As Object)
            ' Created once and reused; later calls skip the AddressOf allocation.
            If (Me._completedCallback038 Is Nothing) Then
                Me._completedCallback038 = AddressOf Me.OnGstReturnDueDateCompleted
            End If
            ' The argument array is built the same way as in GetGSTReturnDueDate, so both forms
            ' send identical requests.
            Me.InvokeAsync(AppHelpers.ManifestDataHolder.GetString2(608851), New Object() {ReturnTypeCode, FYear, MonthId}, Me._completedCallback038, userState)
        End Sub
        
        ''' <summary>
        ''' Raises the GetGSTReturnDueDate completion event on the context that InvokeAsync captured
        ''' when the call started.
        ''' </summary>
        Private Sub OnGstReturnDueDateCompleted(ByVal arg As Object)
            If (Not (Me._getGstReturnDueDateCompletedHandler) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As GetGSTReturnDueDateCompletedEventHandler = Me._getGstReturnDueDateCompletedHandler
                If (Not (handler) Is Nothing) Then
                    ' Cancelled and Error are forwarded as received. A handler should check them
                    ' before reading the result, because Results may not hold a reply.
                    handler.Invoke(Me, New GetGSTReturnDueDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetActiveYear", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>
        Public Function GetActiveYear(ByVal Cdkey As String, ByVal RegKey As String) As ActData
            ' Sends the two keys in declared order (Cdkey, then RegKey); swapping them would send
            ' each value in the other's slot.
            Dim results() As Object = Me.Invoke(AppHelpers.ManifestDataHolder.GetString2(608890), New Object() {Cdkey, RegKey})
            ' The reply must deserialize to ActData; any other type raises InvalidCastException
            ' from CType.
            Return CType(results(0), ActData)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetActiveYearAsync(ByVal Cdkey As String, ByVal RegKey As String)
            ' Forwards both keys and a Nothing userState.
            Me.GetActiveYearAsync(Cdkey, RegKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetActiveYearAsync(ByVal Cdkey As String, ByVal RegKey As String, ByVal userState As Object)
            ' The callback for this operation is cached in its own field, separate from the
            ' callbacks used by the other operations.
            If (Me._activeYearCallback Is Nothing) Then
                Me._activeYearCallback = AddressOf Me.OnActiveYearCompleted
            End If
            ' Starts the request and returns; OnActiveYearCompleted later delivers the result.
            Me.InvokeAsync(AppHelpers.ManifestDataHolder.GetString2(608890), New Object() {Cdkey, RegKey}, Me._activeYearCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Turns the InvokeCompletedEventArgs into GetActiveYearCompletedEventArgs for subscribers.
        ''' </summary>
        Private Sub OnActiveYearCompleted(ByVal arg As Object)
            If (Not (Me._activeYearCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As GetActiveYearCompletedEventHandler = Me._activeYearCompleted
                If (Not (handler) Is Nothing) Then
                    ' The sender passed to the handler is this proxy instance, so one handler can
                    ' serve several proxies.
                    handler.Invoke(Me, New GetActiveYearCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ChangeCDKeyGST", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>
        Public Function ChangeCDKeyGST(ByVal UserID As String, ByVal Pwd As String, ByVal email As String, ByVal CDKey As String, ByVal NewCDKey As String, ByVal RegID As String) As Integer
            ' Six strings are sent positionally: user id, password, email, current key, new key
            ' and registration id.
            Dim results() As Object = Me.Invoke(AppHelpers.ManifestDataHolder.GetString2(608917), New Object() {UserID, Pwd, email, CDKey, NewCDKey, RegID})
            ' With Option Strict Off, a Nothing reply converts to 0 instead of throwing, so a 0
            ' result cannot be told apart from an empty reply.
            Return CType(results(0), Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ChangeCDKeyGSTAsync(ByVal UserID As String, ByVal Pwd As String, ByVal email As String, ByVal CDKey As String, ByVal NewCDKey As String, ByVal RegID As String)
            ' Forwards all six values unchanged and adds a Nothing userState.
            Me.ChangeCDKeyGSTAsync(UserID, Pwd, email, CDKey, NewCDKey, RegID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ChangeCDKeyGSTAsync(ByVal UserID As String, ByVal Pwd As String, ByVal email As String, ByVal CDKey As String, ByVal NewCDKey As String, ByVal RegID As String, ByVal userState As Object)
            ' The cached callback for this operation lives in its own field, so the callbacks of
            ' different operations never overwrite each other.
            If (Me._changeCdKeyGstCallback Is Nothing) Then
                Me._changeCdKeyGstCallback = AddressOf Me.OnChangeCdKeyGstCompleted
            End If
            ' The six-element array must keep the same order as in ChangeCDKeyGST, because the
            ' server reads the arguments by position.
            Me.InvokeAsync(AppHelpers.ManifestDataHolder.GetString2(608917), New Object() {UserID, Pwd, email, CDKey, NewCDKey, RegID}, Me._changeCdKeyGstCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for ChangeCDKeyGSTAsync; it only forwards data and never reads the
        ''' Integer reply itself.
        ''' </summary>
        Private Sub OnChangeCdKeyGstCompleted(ByVal arg As Object)
            If (Not (Me._changeCdKeyGstCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As ChangeCDKeyGSTCompletedEventHandler = Me._changeCdKeyGstCompleted
                If (Not (handler) Is Nothing) Then
                    ' The userState given to ChangeCDKeyGSTAsync comes back unchanged in the event
                    ' args, which is how overlapping calls are matched to their results.
                    handler.Invoke(Me, New ChangeCDKeyGSTCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CalculateTax", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>
        Public Function CalculateTax(ByVal txtSalary As Double, ByVal txtIFHProperty As Double, ByVal txtBIncome As Double, ByVal txtOthers As Double, ByVal txtOtherIncome As Double, ByVal txtDUs80 As Double, ByVal txtChild As Double, ByVal txtParent As Double, ByVal txtOtherDeduction As Double, ByVal txt20Tax As Double, ByVal txt10Tax As Double, ByVal txtSOWSTTaxpaid As Double, ByVal txtWFCountries As Double, ByVal txtAIncome As String, ByVal rdoLstStatus As String, ByVal rdoLstComType As String, ByVal rdoIndstatus As String, ByVal FYear As Double, ByVal Ded80TTA As Double, ByVal TurnOver As Integer, ByVal txtnew20Taxshort As Double, ByVal txtnew12Taxlong As Double, ByVal flag1 As Double, ByVal flag2 As Double, ByVal sflag1 As String, ByVal sflag2 As String) As String
            ' Sends 26 values by position. The first 20 match CalculateTaxold's parameters
            ' exactly, and six more follow: for example, TurnOver sits at index 19 in both, while
            ' txtnew20Taxshort starts the extra block at index 20. There is no SoapHeader
            ' attribute, so no AuthHeaderValue header is sent.
            Dim results() As Object = Me.Invoke(AppHelpers.ManifestDataHolder.GetString2(608946), New Object() {txtSalary, txtIFHProperty, txtBIncome, txtOthers, txtOtherIncome, txtDUs80, txtChild, txtParent, txtOtherDeduction, txt20Tax, txt10Tax, txtSOWSTTaxpaid, txtWFCountries, txtAIncome, rdoLstStatus, rdoLstComType, rdoIndstatus, FYear, Ded80TTA, TurnOver, txtnew20Taxshort, txtnew12Taxlong, flag1, flag2, sflag1, sflag2})
            ' The computed tax result is returned as a String; this method does not check its
            ' format.
            Return CType(results(0), String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CalculateTaxAsync(ByVal txtSalary As Double, ByVal txtIFHProperty As Double, ByVal txtBIncome As Double, ByVal txtOthers As Double, ByVal txtOtherIncome As Double, ByVal txtDUs80 As Double, ByVal txtChild As Double, ByVal txtParent As Double, ByVal txtOtherDeduction As Double, ByVal txt20Tax As Double, ByVal txt10Tax As Double, ByVal txtSOWSTTaxpaid As Double, ByVal txtWFCountries As Double, ByVal txtAIncome As String, ByVal rdoLstStatus As String, ByVal rdoLstComType As String, ByVal rdoIndstatus As String, ByVal FYear As Double, ByVal Ded80TTA As Double, ByVal TurnOver As Integer, ByVal txtnew20Taxshort As Double, ByVal txtnew12Taxlong As Double, ByVal flag1 As Double, ByVal flag2 As Double, ByVal sflag1 As String, ByVal sflag2 As String)
            ' Forwards all 26 values plus a Nothing userState.
            Me.CalculateTaxAsync(txtSalary, txtIFHProperty, txtBIncome, txtOthers, txtOtherIncome, txtDUs80, txtChild, txtParent, txtOtherDeduction, txt20Tax, txt10Tax, txtSOWSTTaxpaid, txtWFCountries, txtAIncome, rdoLstStatus, rdoLstComType, rdoIndstatus, FYear, Ded80TTA, TurnOver, txtnew20Taxshort, txtnew12Taxlong, flag1, flag2, sflag1, sflag2, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CalculateTaxAsync(ByVal txtSalary As Double, ByVal txtIFHProperty As Double, ByVal txtBIncome As Double, ByVal txtOthers As Double, ByVal txtOtherIncome As Double, ByVal txtDUs80 As Double, ByVal txtChild As Double, ByVal txtParent As Double, ByVal txtOtherDeduction As Double, ByVal txt20Tax As Double, ByVal txt10Tax As Double, ByVal txtSOWSTTaxpaid As Double, ByVal txtWFCountries As Double, ByVal txtAIncome As String, ByVal rdoLstStatus As String, ByVal rdoLstComType As String, ByVal rdoIndstatus As String, ByVal FYear As Double, ByVal Ded80TTA As Double, ByVal TurnOver As Integer, ByVal txtnew20Taxshort As Double, ByVal txtnew12Taxlong As Double, ByVal flag1 As Double, ByVal flag2 As Double, ByVal sflag1 As String, ByVal sflag2 As String, ByVal userState As Object)
            ' Created once, then shared by every later CalculateTaxAsync call on this proxy.
            If (Me._calculateTaxCallback Is Nothing) Then
                Me._calculateTaxCallback = AddressOf Me.OnCalculateTaxCompleted
            End If
            ' The array must list the parameters in the same order as in CalculateTax; reordering
            ' any of them would make the server read values into the wrong slots.
            Me.InvokeAsync(AppHelpers.ManifestDataHolder.GetString2(608946), New Object() {txtSalary, txtIFHProperty, txtBIncome, txtOthers, txtOtherIncome, txtDUs80, txtChild, txtParent, txtOtherDeduction, txt20Tax, txt10Tax, txtSOWSTTaxpaid, txtWFCountries, txtAIncome, rdoLstStatus, rdoLstComType, rdoIndstatus, FYear, Ded80TTA, TurnOver, txtnew20Taxshort, txtnew12Taxlong, flag1, flag2, sflag1, sflag2}, Me._calculateTaxCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for the 26-argument tax request, separate from the path for
        ''' CalculateTaxold.
        ''' </summary>
        Private Sub OnCalculateTaxCompleted(ByVal arg As Object)
            If (Not (Me._calculateTaxCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As CalculateTaxCompletedEventHandler = Me._calculateTaxCompleted
                If (Not (handler) Is Nothing) Then
                    ' The string result stays unread in Results; CalculateTaxCompletedEventArgs
                    ' exposes it to the handler.
                    handler.Invoke(Me, New CalculateTaxCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CalculateTaxold", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>
        Public Function CalculateTaxold(ByVal txtSalary As Double, ByVal txtIFHProperty As Double, ByVal txtBIncome As Double, ByVal txtOthers As Double, ByVal txtOtherIncome As Double, ByVal txtDUs80 As Double, ByVal txtChild As Double, ByVal txtParent As Double, ByVal txtOtherDeduction As Double, ByVal txt20Tax As Double, ByVal txt10Tax As Double, ByVal txtSOWSTTaxpaid As Double, ByVal txtWFCountries As Double, ByVal txtAIncome As String, ByVal rdoLstStatus As String, ByVal rdoLstComType As String, ByVal rdoIndstatus As String, ByVal FYear As Double, ByVal Ded80TTA As Double, ByVal TurnOver As Integer) As String
            ' Sends the 20-value form: the same first 20 arguments as CalculateTax, ending with
            ' TurnOver at index 19. Like CalculateTax, it sends no auth header.
            Dim results() As Object = Me.Invoke(AppHelpers.ManifestDataHolder.GetString2(608971), New Object() {txtSalary, txtIFHProperty, txtBIncome, txtOthers, txtOtherIncome, txtDUs80, txtChild, txtParent, txtOtherDeduction, txt20Tax, txt10Tax, txtSOWSTTaxpaid, txtWFCountries, txtAIncome, rdoLstStatus, rdoLstComType, rdoIndstatus, FYear, Ded80TTA, TurnOver})
            ' Returns the first result as a String; a Nothing reply stays Nothing.
            Return CType(results(0), String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CalculateTaxoldAsync(ByVal txtSalary As Double, ByVal txtIFHProperty As Double, ByVal txtBIncome As Double, ByVal txtOthers As Double, ByVal txtOtherIncome As Double, ByVal txtDUs80 As Double, ByVal txtChild As Double, ByVal txtParent As Double, ByVal txtOtherDeduction As Double, ByVal txt20Tax As Double, ByVal txt10Tax As Double, ByVal txtSOWSTTaxpaid As Double, ByVal txtWFCountries As Double, ByVal txtAIncome As String, ByVal rdoLstStatus As String, ByVal rdoLstComType As String, ByVal rdoIndstatus As String, ByVal FYear As Double, ByVal Ded80TTA As Double, ByVal TurnOver As Integer)
            ' Forwards the 20 values and a Nothing userState.
            Me.CalculateTaxoldAsync(txtSalary, txtIFHProperty, txtBIncome, txtOthers, txtOtherIncome, txtDUs80, txtChild, txtParent, txtOtherDeduction, txt20Tax, txt10Tax, txtSOWSTTaxpaid, txtWFCountries, txtAIncome, rdoLstStatus, rdoLstComType, rdoIndstatus, FYear, Ded80TTA, TurnOver, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CalculateTaxoldAsync(ByVal txtSalary As Double, ByVal txtIFHProperty As Double, ByVal txtBIncome As Double, ByVal txtOthers As Double, ByVal txtOtherIncome As Double, ByVal txtDUs80 As Double, ByVal txtChild As Double, ByVal txtParent As Double, ByVal txtOtherDeduction As Double, ByVal txt20Tax As Double, ByVal txt10Tax As Double, ByVal txtSOWSTTaxpaid As Double, ByVal txtWFCountries As Double, ByVal txtAIncome As String, ByVal rdoLstStatus As String, ByVal rdoLstComType As String, ByVal rdoIndstatus As String, ByVal FYear As Double, ByVal Ded80TTA As Double, ByVal TurnOver As Integer, ByVal userState As Object)
            ' Has its own cached callback, so the old and new tax calls never share a completion
            ' path.
            If (Me._calculateTaxoldCallback Is Nothing) Then
                Me._calculateTaxoldCallback = AddressOf Me.OnCalculateTaxoldCompleted
            End If
            ' Uses the same GetString2 key as CalculateTaxold, so the blocking and asynchronous
            ' forms reach the same operation.
            Me.InvokeAsync(AppHelpers.ManifestDataHolder.GetString2(608971), New Object() {txtSalary, txtIFHProperty, txtBIncome, txtOthers, txtOtherIncome, txtDUs80, txtChild, txtParent, txtOtherDeduction, txt20Tax, txt10Tax, txtSOWSTTaxpaid, txtWFCountries, txtAIncome, rdoLstStatus, rdoLstComType, rdoIndstatus, FYear, Ded80TTA, TurnOver}, Me._calculateTaxoldCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Raises CalculateTaxoldCompletedEventArgs only when a handler is attached.
        ''' </summary>
        Private Sub OnCalculateTaxoldCompleted(ByVal arg As Object)
            If (Not (Me._calculateTaxOldCompletedHandler) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As CalculateTaxoldCompletedEventHandler = Me._calculateTaxOldCompletedHandler
                If (Not (handler) Is Nothing) Then
                    ' The error and cancelled state pass through untouched for the handler to
                    ' inspect.
                    handler.Invoke(Me, New CalculateTaxoldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/HelloWorld", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>
        Public Function HelloWorld() As String
            ' New Object(-1) {} has an upper bound of -1, which makes a zero-element array, so the
            ' request carries no parameters. No auth header is attached either.
            Dim results() As Object = Me.Invoke(AppHelpers.ManifestDataHolder.GetString2(609002), New Object(-1) {})
            ' Index 0 still holds the return value, even though the request sent no arguments.
            Return CType(results(0), String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub HelloWorldAsync()
            ' Passes only a Nothing userState, since this operation takes no arguments.
            Me.HelloWorldAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub HelloWorldAsync(ByVal userState As Object)
            ' The callback is assigned once and reused by every later HelloWorldAsync call.
            If (Me._completedCallback043 Is Nothing) Then
                Me._completedCallback043 = AddressOf Me.OnHelloWorldCompleted
            End If
            ' Sends the same empty argument array that the blocking form uses.
            Me.InvokeAsync(AppHelpers.ManifestDataHolder.GetString2(609002), New Object(-1) {}, Me._completedCallback043, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for HelloWorldAsync, following the same pattern as every other operation
        ''' here.
        ''' </summary>
        Private Sub OnHelloWorldCompleted(ByVal arg As Object)
            If (Not (Me._helloWorldCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As HelloWorldCompletedEventHandler = Me._helloWorldCompleted
                If (Not (handler) Is Nothing) Then
                    ' The event args receive the raw results array, error, cancelled flag and
                    ' userState in that order.
                    handler.Invoke(Me, New HelloWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/getActivationDate", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>
        Public Function getActivationDate(ByVal CDKey As String) As Integer
            ' Sends the single key argument; the reply is read as an Integer.
            Dim results() As Object = Me.Invoke(AppHelpers.ManifestDataHolder.GetString2(609023), New Object() {CDKey})
            ' A missing result becomes 0 under Option Strict Off, so callers cannot tell 0 apart
            ' from an empty reply.
            Return CType(results(0), Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getActivationDateAsync(ByVal CDKey As String)
            ' Forwards the key with a Nothing userState.
            Me.getActivationDateAsync(CDKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getActivationDateAsync(ByVal CDKey As String, ByVal userState As Object)
            ' Created on the first call; later calls reuse the same delegate.
            If (Me._activationDateCallback Is Nothing) Then
                Me._activationDateCallback = AddressOf Me.OnActivationDateCompleted
            End If
            ' Starts the request and returns; the Integer reply arrives in
            ' OnActivationDateCompleted.
            Me.InvokeAsync(AppHelpers.ManifestDataHolder.GetString2(609023), New Object() {CDKey}, Me._activationDateCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the completed call in getActivationDateCompletedEventArgs for subscribers.
        ''' </summary>
        Private Sub OnActivationDateCompleted(ByVal arg As Object)
            If (Not (Me._activationDateCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As getActivationDateCompletedEventHandler = Me._activationDateCompleted
                If (Not (handler) Is Nothing) Then
                    ' The handler runs on the context that InvokeAsync captured when the call
                    ' began.
                    handler.Invoke(Me, New getActivationDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadBanner", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>
        Public Function UploadBanner(ByVal key As String) As String
            ' Sends one string key and expects a string reply. The SoapHeader attribute adds the
            ' AuthHeaderValue header.
            Dim results() As Object = Me.Invoke(AppHelpers.ManifestDataHolder.GetString2(609058), New Object() {key})
            ' Nothing converts to Nothing, so the caller must allow for an empty reply.
            Return CType(results(0), String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UploadBannerAsync(ByVal key As String)
            ' Forwards with a Nothing userState.
            Me.UploadBannerAsync(key, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UploadBannerAsync(ByVal key As String, ByVal userState As Object)
            ' The cached callback for this operation is created once and reused.
            If (Me._completedCallback045 Is Nothing) Then
                Me._completedCallback045 = AddressOf Me.OnUploadBannerCompleted
            End If
            ' Uses the same GetString2 key as UploadBanner, so both forms reach the same
            ' operation.
            Me.InvokeAsync(AppHelpers.ManifestDataHolder.GetString2(609058), New Object() {key}, Me._completedCallback045, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for UploadBannerAsync; if no handler is attached, the reply is dropped.
        ''' </summary>
        Private Sub OnUploadBannerCompleted(ByVal arg As Object)
            If (Not (Me._uploadBannerCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As UploadBannerCompletedEventHandler = Me._uploadBannerCompleted
                If (Not (handler) Is Nothing) Then
                    ' Error and cancellation are forwarded for the handler to check before it
                    ' reads the result.
                    handler.Invoke(Me, New UploadBannerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetBanner", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>
        Public Function GetBanner(ByVal key As String) As BannerDetail
            ' Sends the same single key argument shape as UploadBanner, but expects a BannerDetail
            ' object in reply.
            Dim results() As Object = Me.Invoke(AppHelpers.ManifestDataHolder.GetString2(609083), New Object() {key})
            ' CType throws InvalidCastException if the first result is not a BannerDetail; Nothing
            ' passes through as Nothing.
            Return CType(results(0), BannerDetail)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetBannerAsync(ByVal key As String)
            ' Forwards the key with a Nothing userState.
            Me.GetBannerAsync(key, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetBannerAsync(ByVal key As String, ByVal userState As Object)
            ' Created once, then reused by every later GetBannerAsync call.
            If (Me._bannerCallback Is Nothing) Then
                Me._bannerCallback = AddressOf Me.OnBannerCompleted
            End If
            ' Starts the request; OnBannerCompleted delivers the BannerDetail reply later.
            Me.InvokeAsync(AppHelpers.ManifestDataHolder.GetString2(609083), New Object() {key}, Me._bannerCallback, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the finished call in GetBannerCompletedEventArgs.
        ''' </summary>
        Private Sub OnBannerCompleted(ByVal arg As Object)
            If (Not (Me._bannerCompleted) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As GetBannerCompletedEventHandler = Me._bannerCompleted
                If (Not (handler) Is Nothing) Then
                    ' The same raw results, error, cancelled flag and userState are forwarded to
                    ' the handler in that order.
                    handler.Invoke(Me, New GetBannerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapHeaderAttribute("AuthHeaderValue")>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPublicIP", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal)>
        Public Function GetPublicIP(ByVal CDKey As String) As String
            ' Sends the key and expects a string reply; the AuthHeaderValue header is attached.
            Dim results() As Object = Me.Invoke(AppHelpers.ManifestDataHolder.GetString2(609102), New Object() {CDKey})
            ' Returns the first result as a String, which is Nothing when the reply is empty.
            Return CType(results(0), String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetPublicIPAsync(ByVal CDKey As String)
            ' Forwards the key with a Nothing userState.
            Me.GetPublicIPAsync(CDKey, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetPublicIPAsync(ByVal CDKey As String, ByVal userState As Object)
            ' Assigned once and reused by every later call, like the other cached callbacks in
            ' this class.
            If (Me._completedCallback047 Is Nothing) Then
                Me._completedCallback047 = AddressOf Me.OnPublicIpCompleted
            End If
            ' Uses the same GetString2 key as GetPublicIP, so both forms reach the same operation.
            Me.InvokeAsync(AppHelpers.ManifestDataHolder.GetString2(609102), New Object() {CDKey}, Me._completedCallback047, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for GetPublicIPAsync, the last operation in this class.
        ''' </summary>
        Private Sub OnPublicIpCompleted(ByVal arg As Object)
            If (Not (Me._getPublicIpCompletedHandler) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As GetPublicIPCompletedEventHandler = Me._getPublicIpCompletedHandler
                If (Not (handler) Is Nothing) Then
                    ' Raises GetPublicIPCompletedEventArgs with the unread results, so a handler
                    ' must check Error before reading the result.
                    handler.Invoke(Me, New GetPublicIPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
    End Class
    
End Namespace
