Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Microsoft.Web.WebUtil.com.lansavia.www
    
    Partial Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' There is one completion callback per operation, created on that operation's first async
        ''' call.
        ''' </summary>
        Private _newGetPendingSMSCallback As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Like the other callback fields, this stays Nothing until UpdateSMSCreditAsync first
        ''' runs. From then on it holds a delegate to OnUpdateSMSCreditCompleted for as long as the
        ''' proxy lives.
        ''' </summary>
        Private _updateSMSCreditCallback As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' getReportDateWise1Async sets this on its first run. It points at
        ''' OnGetReportDateWise1Completed, which reads _getReportDateWise1CompletedHandler each time
        ''' a report call finishes.
        ''' </summary>
        Private _getReportDateWise1Callback As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Each operation has one completion handler. When the handler is Nothing, the finished
        ''' result is dropped.
        ''' </summary>
        Private _newGetPendingSMSCompleted2 As newGetPendingSMSCompletedEventHandler
        
        ''' <summary>
        ''' OnUpdateSMSCreditCompleted reads this when a call finishes, not when it starts. A
        ''' handler attached after UpdateSMSCreditAsync was called still receives that call's
        ''' result.
        ''' </summary>
        Private _updateSMSCreditCompleted As UpdateSMSCreditCompletedEventHandler
        
        ''' <summary>
        ''' OnGetReportDateWise1Completed reads this and passes it
        ''' getReportDateWise1CompletedEventArgs. Only one delegate is held here, and each
        ''' assignment replaces the one before it.
        ''' </summary>
        Private _getReportDateWise1CompletedHandler As getReportDateWise1CompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/newGetPendingSMS", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function newGetPendingSMS(ByVal CompanyID As Decimal, ByVal place As Short) As Short
            ' Arguments go in the order the service declares its parameters. A SOAP fault from the
            ' service surfaces here as an exception rather than as a return value.
            Dim results() As Object = Me.Invoke("newGetPendingSMS", New Object() {CompanyID, place})
            ' With Option Strict Off, CType converts rather than only unboxing. A missing return
            ' value becomes 0.
            Return CType(results(0),Short)
        End Function
        
        '''<remarks/>
        Public Overloads Sub newGetPendingSMSAsync(ByVal CompanyID As Decimal, ByVal place As Short)
            ' Nothing is passed as userState, so the completion args carry no state that tells
            ' this call apart from another newGetPendingSMS call.
            Me.newGetPendingSMSAsync(CompanyID, place, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub newGetPendingSMSAsync(ByVal CompanyID As Decimal, ByVal place As Short, ByVal userState As Object)
            ' The delegate is built once and cached, and every later async call shares it.
            If (Me._newGetPendingSMSCallback Is Nothing) Then
                ' The delegate is bound to this instance, so calls started on this proxy always
                ' complete through this proxy's OnNewGetPendingSMSCompleted and its handler field.
                Me._newGetPendingSMSCallback = AddressOf Me.OnNewGetPendingSMSCompleted
            End If
            ' Completion is posted through the callback on the synchronization context captured
            ' when this call starts, so a call started on a UI thread raises its handler on that
            ' thread. Each outstanding call needs its own userState. Reusing a non-null one while
            ' the first call is still running is rejected.
            Me.InvokeAsync("newGetPendingSMS", New Object() {CompanyID, place}, Me._newGetPendingSMSCallback, userState)
        End Sub
        
        ''' <summary>
        ''' This runs once for each finished newGetPendingSMS call. arg is the object InvokeAsync
        ''' hands to the callback, so the cast below expects InvokeCompletedEventArgs and throws
        ''' InvalidCastException on anything else.
        ''' </summary>
        Private Sub OnNewGetPendingSMSCompleted(ByVal arg As Object)
            ' The handler is tested again on a local copy below, and only that second test guards
            ' the actual invocation. This first test only skips the cast when nothing is
            ' listening.
            If (Not (Me._newGetPendingSMSCompleted2) Is Nothing) Then
                ' Results is Nothing when Error is set or the call was cancelled. The event args
                ' leave it unread until Result is asked for.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                Dim handler As newGetPendingSMSCompletedEventHandler = Me._newGetPendingSMSCompleted2
                ' The field was copied to a local first, so a handler cleared on another thread
                ' between the test and the call cannot cause a null reference.
                If (Not handler Is Nothing) Then
                    ' The handler gets the raw results array together with Error, Cancelled and
                    ' UserState. Reading Result on a failed call throws a
                    ' TargetInvocationException that wraps Error, for example a timeout. On a
                    ' cancelled call it throws InvalidOperationException.
                    handler.Invoke(Me, New newGetPendingSMSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateSMSCredit", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateSMSCredit(ByVal CompanyID As Short, ByVal CreditedValue As Double, ByVal CreditedBy As String) As Boolean
            ' CompanyID is Short here, which limits it to -32768..32767. The other operations take
            ' a Decimal or Double ID.
            Dim results() As Object = Me.Invoke("UpdateSMSCredit", New Object() {CompanyID, CreditedValue, CreditedBy})
            ' A missing return value converts to False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateSMSCreditAsync(ByVal CompanyID As Short, ByVal CreditedValue As Double, ByVal CreditedBy As String)
            ' Like the short newGetPendingSMSAsync overload, this fills in Nothing for userState
            ' and forwards to the form that takes a state.
            Me.UpdateSMSCreditAsync(CompanyID, CreditedValue, CreditedBy, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateSMSCreditAsync(ByVal CompanyID As Short, ByVal CreditedValue As Double, ByVal CreditedBy As String, ByVal userState As Object)
            ' The check and the assignment run only until the first async call. Every later
            ' UpdateSMSCredit call reuses the same delegate, so whatever sits in
            ' _updateSMSCreditCompleted at completion time decides who is told.
            If (Me._updateSMSCreditCallback Is Nothing) Then
                Me._updateSMSCreditCallback = AddressOf Me.OnUpdateSMSCreditCompleted
            End If
            ' The three arguments are packed in the order the service declares them, with the
            ' Short ID first. The proxy checks none of them, so a negative credit or a Nothing
            ' CreditedBy is sent as given.
            Me.InvokeAsync("UpdateSMSCredit", New Object() {CompanyID, CreditedValue, CreditedBy}, Me._updateSMSCreditCallback, userState)
        End Sub
        
        ''' <summary>
        ''' This is the completion path for UpdateSMSCredit. It matches OnNewGetPendingSMSCompleted
        ''' step for step and differs only in the handler field it reads and the args type it
        ''' builds.
        ''' </summary>
        Private Sub OnUpdateSMSCreditCompleted(ByVal arg As Object)
            If (Not (Me._updateSMSCreditCompleted) Is Nothing) Then
                ' The posted state is the InvokeCompletedEventArgs that InvokeAsync built for this
                ' call. It carries Results, Error, Cancelled and UserState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A snapshot of the field, so the test and the call below use the same delegate
                ' even if the field changes in between.
                Dim handler As UpdateSMSCreditCompletedEventHandler = Me._updateSMSCreditCompleted
                If (Not handler Is Nothing) Then
                    ' The four values are handed over as the completed invocation produced them.
                    ' Nothing is unpacked or converted here, so any conversion of the Boolean
                    ' result happens later in the args class.
                    handler.Invoke(Me, New UpdateSMSCreditCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.WebMethodAttribute(MessageName:="getReportDateWise1"),  _
         System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/newgetReportDateWise", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped, RequestElementName:="newgetReportDateWise", ResponseElementName:="newgetReportDateWiseResponse")>  _
        Public Function getReportDateWise(ByVal CompanyID As Double, ByVal Fromdate As Double, ByVal Todate As Double, ByVal Place As Short) As <System.Xml.Serialization.XmlElementAttribute("newgetReportDateWiseResult")> String
            ' Invoke looks the method up by its MessageName, so this string has to stay
            ' "getReportDateWise1" to match the attribute. The SOAP action and wrapper elements
            ' sent on the wire are the newgetReportDateWise ones set above.
            Dim results() As Object = Me.Invoke("getReportDateWise1", New Object() {CompanyID, Fromdate, Todate, Place})
            ' The report arrives as one string, taken from the newgetReportDateWiseResult element
            ' named on the return type. The proxy does not parse it, so its layout is whatever the
            ' service writes.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getReportDateWise1Async(ByVal CompanyID As Double, ByVal Fromdate As Double, ByVal Todate As Double, ByVal Place As Short)
            ' Nothing goes in as userState. Fromdate and Todate are Double values and are sent
            ' exactly as passed, because this proxy converts no date types.
            Me.getReportDateWise1Async(CompanyID, Fromdate, Todate, Place, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getReportDateWise1Async(ByVal CompanyID As Double, ByVal Fromdate As Double, ByVal Todate As Double, ByVal Place As Short, ByVal userState As Object)
            ' This builds the report callback lazily, as the other operations do. All later
            ' getReportDateWise1Async calls on this proxy share this one delegate.
            If (Me._getReportDateWise1Callback Is Nothing) Then
                ' The target's name follows the MessageName getReportDateWise1, which the async
                ' entry points and args types all use in place of the function name.
                Me._getReportDateWise1Callback = AddressOf Me.OnGetReportDateWise1Completed
            End If
            ' This uses the same MessageName key as the synchronous call. The function name
            ' getReportDateWise is not what Invoke looks for.
            Me.InvokeAsync("getReportDateWise1", New Object() {CompanyID, Fromdate, Todate, Place}, Me._getReportDateWise1Callback, userState)
        End Sub
        
        ''' <summary>
        ''' This is the completion path for the report call. It builds
        ''' getReportDateWise1CompletedEventArgs, named after the MessageName and not after the
        ''' synchronous function getReportDateWise.
        ''' </summary>
        Private Sub OnGetReportDateWise1Completed(ByVal arg As Object)
            ' When no report handler is attached, the cast and the args object are skipped, and
            ' the finished call leaves no trace.
            If (Not (Me._getReportDateWise1CompletedHandler) Is Nothing) Then
                ' The cast is the same as in the other two completion methods. InvokeAsync
                ' supplies this object, and the caller never does.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copying the field to a local keeps the null test and the invocation on one
                ' delegate.
                Dim handler As getReportDateWise1CompletedEventHandler = Me._getReportDateWise1CompletedHandler
                If (Not handler Is Nothing) Then
                    ' A handler gets the report string through Result on these args. The raw
                    ' results array and the error are passed through untouched.
                    handler.Invoke(Me, New getReportDateWise1CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
                End If
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Shadows hides the base method, but this only forwards to it. A cancelled call still
            ' completes, with Cancelled set, and reading its Result throws.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' This returns True only for a host named localhost, in any letter case, on port 1024 or
        ''' higher.
        ''' </summary>
        Private Function IsTrustedEndpoint(ByVal url As String) As Boolean
            ' A null url returns False instead of reaching the Uri constructor.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed url throws UriFormatException here rather than returning
            ' False.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/"),  _
     System.Xml.Serialization.XmlRootAttribute(Namespace:="http://tempuri.org/", IsNullable:=false),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class AuthHeader
        Inherits System.Web.Services.Protocols.SoapHeader
        
        ''' <summary>
        ''' AuthHeader carries UserName and Password as a SOAP header. IsNullable False on the root
        ''' means a null header is not written as a nil element.
        ''' </summary>
        Private userNameField As String
        
        ''' <summary>
        ''' The password is stored and serialized exactly as set. This class applies no encoding or
        ''' transformation to it.
        ''' </summary>
        Private passwordField As String
        
        ''' <summary>
        ''' XmlAnyAttribute collects attributes on the header element that no property maps. They
        ''' are written back out when the header is serialized.
        ''' </summary>
        Private anyAttrField() As System.Xml.XmlAttribute
        
        '''<remarks/>
        Public Sub New()
            ' XmlSerializer needs this public parameterless constructor. The same holds for each
            ' data class below.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Property UserName() As String
            Get
                Return Me.userNameField
            End Get
            Set
                ' The setter takes any string, including Nothing, which leaves the UserName
                ' element out when the header is serialized.
                Me.userNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                ' Like UserName, this is kept as a plain string, with no length or content check.
                Me.passwordField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAnyAttributeAttribute()>  _
        Public Property AnyAttr() As System.Xml.XmlAttribute()
            Get
                ' This returns the field's own array, not a copy. Changing its elements changes
                ' what the header will serialize.
                Return Me.anyAttrField
            End Get
            Set
                ' Assigning Nothing means no extra attributes are written on the header element.
                Me.anyAttrField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class SMSDetail
        
        ''' <summary>
        ''' Property names serve as the XML element names, so renaming a property changes the wire
        ''' format.
        ''' </summary>
        Private mobiledetailField As String
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Property Mobiledetail() As String
            Get
                Return Me.mobiledetailField
            End Get
            Set
                Me.mobiledetailField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1055.0")>  _
    Public Class softwareinfo
        
        ''' <summary>
        ''' Nothing here leaves the CDKey element out of the serialized object, because
        ''' XmlSerializer omits null strings that are not marked nillable.
        ''' </summary>
        Private cDKeyField As String
        
        ''' <summary>
        ''' Double fields default to 0, so an element missing from the response reads the same as
        ''' one sent as 0.
        ''' </summary>
        Private loginDateField As Double
        
        ''' <summary>
        ''' Decimal keeps exact decimal digits, where the Double fields around it could round a
        ''' value such as 0.1.
        ''' </summary>
        Private revNoField As Decimal
        
        ''' <summary>
        ''' Unlike the string CDKey, this is a Double, so it serializes as a number and cannot hold
        ''' letters or leading zeros.
        ''' </summary>
        Private cdKeyFirstField As Double
        
        ''' <summary>
        ''' LoginTime is text and LoginDate is a Double, so the two parts of a login moment travel
        ''' in different forms. This class checks neither of them.
        ''' </summary>
        Private loginTimeField As String
        
        ''' <summary>
        ''' This is a count carried as a Double, so a fractional value from the response is kept
        ''' rather than rejected.
        ''' </summary>
        Private totalAssesseeField As Double
        
        ''' <summary>
        ''' CompName is a free string and may be Nothing when the response has no CompName element.
        ''' </summary>
        Private compNameField As String
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Property CDKey() As String
            Get
                Return Me.cDKeyField
            End Get
            Set
                Me.cDKeyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LoginDate() As Double
            Get
                Return Me.loginDateField
            End Get
            Set
                Me.loginDateField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RevNo() As Decimal
            Get
                Return Me.revNoField
            End Get
            Set
                Me.revNoField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CdKeyFirst() As Double
            Get
                Return Me.cdKeyFirstField
            End Get
            Set
                Me.cdKeyFirstField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LoginTime() As String
            Get
                Return Me.loginTimeField
            End Get
            Set
                Me.loginTimeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property TotalAssessee() As Double
            Get
                Return Me.totalAssesseeField
            End Get
            Set
                Me.totalAssesseeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CompName() As String
            Get
                Return Me.compNameField
            End Get
            Set
                Me.compNameField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1055.0"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class SoftwareInfo_Ext
        
        ''' <summary>
        ''' SoftwareInfo_Ext repeats CDKey and CdKeyFirst with the same types as softwareinfo. The
        ''' two classes share no base type, so moving values between them means copying each
        ''' property.
        ''' </summary>
        Private cDKeyField As String
        
        ''' <summary>
        ''' Bit is text, not a number, so whatever the service sends is kept exactly as given.
        ''' </summary>
        Private bitField As String
        
        Private osField As String
        
        ''' <summary>
        ''' RAM is a Double, and this class fixes no unit for it.
        ''' </summary>
        Private rAMField As Double
        
        ''' <summary>
        ''' This has the same type and element name as softwareinfo.CdKeyFirst, so a value moves
        ''' between the two classes without conversion.
        ''' </summary>
        Private cdKeyFirstField As Double
        
        ''' <summary>
        ''' FrameWork is a free string and, like the other strings here, is omitted from the XML
        ''' when Nothing.
        ''' </summary>
        Private frameWorkField As String
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Property CDKey() As String
            Get
                Return Me.cDKeyField
            End Get
            Set
                Me.cDKeyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Bit() As String
            Get
                Return Me.bitField
            End Get
            Set
                Me.bitField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property OS() As String
            Get
                Return Me.osField
            End Get
            Set
                Me.osField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RAM() As Double
            Get
                Return Me.rAMField
            End Get
            Set
                Me.rAMField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CdKeyFirst() As Double
            Get
                Return Me.cdKeyFirstField
            End Get
            Set
                Me.cdKeyFirstField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FrameWork() As String
            Get
                Return Me.frameWorkField
            End Get
            Set
                Me.frameWorkField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1055.0")>  _
    Public Class ActData
        
        ''' <summary>
        ''' The element names keep the leading underscore, as the property names do.
        ''' </summary>
        Private _cdKeyField As String
        
        ''' <summary>
        ''' Like _cdKey, this string is passed through unchanged. The class does not check or format
        ''' it.
        ''' </summary>
        Private _regKeyField As String
        
        ''' <summary>
        ''' _Year is a Double, so a fractional year from the wire is kept rather than rejected.
        ''' </summary>
        Private _YearField As Double
        
        ''' <summary>
        ''' This defaults to 0 when the element is absent.
        ''' </summary>
        Private _NoOfUserField As Integer
        
        '''<remarks/>
        Public Sub New()
            ' Only the base constructor runs, so every field starts at Nothing or 0 until the
            ' serializer or the caller sets it.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Property _cdKey() As String
            Get
                Return Me._cdKeyField
            End Get
            Set
                Me._cdKeyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property _regKey() As String
            Get
                Return Me._regKeyField
            End Get
            Set
                Me._regKeyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property _Year() As Double
            Get
                Return Me._YearField
            End Get
            Set
                Me._YearField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property _NoOfUser() As Integer
            Get
                Return Me._NoOfUserField
            End Get
            Set
                Me._NoOfUserField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1055.0")>  _
    Public Class todo
        
        ''' <summary>
        ''' The attributes below name the elements rlri, rlai and nou. These properties can
        ''' therefore be renamed without changing the XML.
        ''' </summary>
        Private rlriField As String
        
        ''' <summary>
        ''' This backs ReminderAlert and is written as the rlai element because of the attribute on
        ''' that property.
        ''' </summary>
        Private rlaiField As String
        
        ''' <summary>
        ''' This backs NumberOfUsers, written as nou. When reading, XmlSerializer throws if the nou
        ''' text is not a valid 32-bit integer.
        ''' </summary>
        Private nouField As Integer
        
        '''<remarks/>
        Public Sub New()
            ' Only the base constructor runs. Strings start as Nothing and nou starts at 0.
            MyBase.New
        End Sub
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("rlri")>  _
        Public Property ReminderId() As String
            Get
                Return Me.rlriField
            End Get
            Set
                Me.rlriField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("rlai")>  _
        Public Property ReminderAlert() As String
            Get
                Return Me.rlaiField
            End Get
            Set
                Me.rlaiField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("nou")>  _
        Public Property NumberOfUsers() As Integer
            Get
                Return Me.nouField
            End Get
            Set
                Me.nouField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class DomainDetails
        
        ''' <summary>
        ''' CompID is a Double, matching the CompanyID of getReportDateWise. newGetPendingSMS takes
        ''' a Decimal and UpdateSMSCredit a Short, so passing CompID to those needs a conversion,
        ''' and UpdateSMSCredit fails for values outside -32768..32767.
        ''' </summary>
        Private compIDField As Double
        
        ''' <summary>
        ''' Place has the type Places, while the proxy's operations take place as a Short.
        ''' Converting between the two is left to the caller.
        ''' </summary>
        Private placeField As Places
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Property CompID() As Double
            Get
                Return Me.compIDField
            End Get
            Set
                Me.compIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Place() As Places
            Get
                Return Me.placeField
            End Get
            Set
                Me.placeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' There is one completed-event-args class per operation. Each Result casts results(0) to that
    ''' operation's return type.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Class getReportDateWiseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' This holds the array from the completed invocation and is read only through Result. It
        ''' is Nothing when the call failed or was cancelled.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The constructor is Friend, so only code in this assembly, such as the proxy's completion
        ''' methods, builds these args. The error, cancel flag and state go to
        ''' AsyncCompletedEventArgs.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is stored as given and not copied.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' This throws first if the call failed or was cancelled. So results(0) is read
                ' only after a successful call, when the array holds the single return value.
                Me.RaiseExceptionIfNecessary
                ' On a successful call this is the report string. It is Nothing when the response
                ' carried no value.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as getReportDateWiseCompletedEventArgs: Result throws on failure or cancellation
    ''' and otherwise returns results(0) as a String.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class getReportMobileNumberwiseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array reference is kept as passed. Only Result reads it, and only after the
            ' error check.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' CType from Object to String uses the VB runtime conversion, so a boxed number
                ' would come back as its text.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' This is the args type for the second MessageName variant of the mobile-number report. Its
    ''' Result behaves the same way as the one above.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class getReportMobileNumberwise1CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' This cast runs only if RaiseExceptionIfNecessary did not throw, so results is
                ' known to be set here.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' This is the args type for the text-wise report. It holds one String result, read the same
    ''' guarded way.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Class getReportTextwiseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' It returns the report string as the service sent it, without parsing or
                ' trimming.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' This is the variant named with the suffix 1 for the text-wise report. It has the same String
    ''' Result and the same throw-first rule.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class getReportTextwise1CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' This is the args type for the name-wise report. Its Result is a String behind the usual
    ''' error check.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Class getReportNameWiseCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' When the call succeeded but the result element was empty or absent, this returns
                ' whatever the serializer stored, an empty string or Nothing.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' This is the variant named with the suffix 1 for the name-wise report. It has the same
    ''' guarded String Result.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getReportNameWise1CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' These args return a Double rather than a Boolean, so a handler receives a number whose
    ''' meaning the service decides.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class IsValidUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Double
            Get
                ' This throws TargetInvocationException when Error is set, and
                ' InvalidOperationException when the call was cancelled.
                Me.RaiseExceptionIfNecessary
                ' A missing value converts to 0 rather than throwing.
                Return CType(Me.results(0),Double)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' This has the same shape as IsValidUserCompletedEventArgs, with a Double Result read after
    ''' the error check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class IsValidUserDVATCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Double
            Get
                Me.RaiseExceptionIfNecessary
                ' CType from Object to Double uses the VB runtime conversion. A boxed Double
                ' passes through, and a String such as "1.5" would become 1.5.
                Return CType(Me.results(0),Double)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' The same Double-returning pattern applies here, for the NewIsValidUser operation.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Class NewIsValidUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Double
            Get
                Me.RaiseExceptionIfNecessary
                ' As in the other validation args, nothing is compared here. The raw Double goes
                ' straight to the handler.
                Return CType(Me.results(0),Double)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' These args carry a DataSet. Result returns the object built from the response, so changes
    ''' made by the handler affect only this copy.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Class getEventCalanderCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' This returns the DataSet as deserialized from the response, or Nothing when the
                ' service returned none.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' This has the same DataSet-returning shape as getEventCalanderCompletedEventArgs.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Class getEventMasterCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' This returns the deserialized DataSet, or Nothing when results(0) is empty,
                ' after the usual error check.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' These args return an Integer status from the service, unpacked only after the error check.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class ActivateSMSServiceDealerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' CType from Object to Integer uses the VB runtime conversion, so a boxed Short or
                ' a String such as "5" would also give 5.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' This is a String-returning args type with the same throw-first Result as the report args.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class test11CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' These args return a Boolean, read behind the same error and cancel check.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Class setDNDSMSServiceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' VB conversion from Object to Boolean lets a boxed Boolean pass through, turns
                ' the string "True" into True and turns Nothing into False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' This mirrors setDNDSMSServiceCompletedEventArgs and returns a Boolean from results(0) after
    ''' the check.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Class removeDNDSMSServiceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' These args return a DataSet, like the event args above, guarded by the same
    ''' RaiseExceptionIfNecessary call.
    ''' </summary>
    <System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1055.0")>  _
    Public Class getAllDNDActivatedCompanyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                Me.RaiseExceptionIfNecessary
                ' The DataSet is handed back as stored in the array. Two reads of Result return
                ' the same instance.
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class
    
End Namespace
