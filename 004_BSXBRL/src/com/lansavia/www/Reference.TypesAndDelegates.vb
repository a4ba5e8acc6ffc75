Option Strict Off
Option Explicit On

' The rest of this web-service proxy. The types it shares with 002's proxy of the same service
' (the data classes, most *CompletedEventArgs and their delegates) come from
' Microsoft.Web.WebUtil.com.lansavia.www, imported by the project; here stand the names callers
' reach through this namespace, the delegates of this file set's own *CompletedEventArgs, and the
' operations 002's proxy lacks.
Namespace com.lansavia.www

    Partial Public Class Service1

        ' True for a local development server: host localhost (any case) and port 1024 or above.
        Private Function IsAllowedUrl(ByVal url As String) As Boolean
            ' A null URL returns False before System.Uri is built, since the Uri constructor
            ' throws on null; a non-null string that is not an absolute URI, such as a bare
            ' relative path like "svc.asmx", still makes the constructor throw here rather than
            ' return False.
            If url Is Nothing OrElse url Is String.Empty Then Return False
            Dim wsUri As New System.Uri(url)
            Return wsUri.Port >= 1024 AndAlso String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0
        End Function
    End Class

    ' The XML type names differ from the base types' (one serializer sees both); the element names
    ' on the wire stay the same.
    <System.Xml.Serialization.XmlTypeAttribute("BSXBRLAuthHeader", Namespace:="http://tempuri.org/"),
     System.Xml.Serialization.XmlRootAttribute("AuthHeader", Namespace:="http://tempuri.org/", IsNullable:=False)>
    Public Class AuthHeader
        Inherits Microsoft.Web.WebUtil.com.lansavia.www.AuthHeader
    End Class

    ''' <summary>
    ''' Unlike AuthHeader it carries no XmlRoot, so only its XML type name changes; it adds no
    ''' members to the inherited type.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute("BSXBRLsoftwareinfo", Namespace:="http://tempuri.org/")>
    Public Class softwareinfo
        Inherits Microsoft.Web.WebUtil.com.lansavia.www.softwareinfo
    End Class

    ''' <summary>
    ''' Declared with no members, so the serializer writes an instance as an empty element of this
    ''' type in the service namespace.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>
    Public Class TDSData
    End Class

    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>
    Public Class ManagerInfo
    End Class

    ''' <summary>
    ''' GetBannerCompletedEventArgs.Result casts results(0) to this type, so the value stored there
    ''' must be a BannerDetail or Nothing.
    ''' </summary>
    <System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>
    Public Class BannerDetail
    End Class
    ''' <summary>
    ''' Each handler takes the sender and the completion arguments of the operation with the same
    ''' name, so a handler signature must change together with its EventArgs type.
    ''' </summary>
    Public Delegate Sub ActivateFinSysLicCompletedEventHandler(ByVal sender As Object, ByVal e As ActivateFinSysLicCompletedEventArgs)
    Public Delegate Sub ActivateSapb1LicCompletedEventHandler(ByVal sender As Object, ByVal e As ActivateSapb1LicCompletedEventArgs)
    Public Delegate Sub ActivateSenderIDCompletedEventHandler(ByVal sender As Object, ByVal e As ActivateSenderIDCompletedEventArgs)
    Public Delegate Sub CheckFinSysDSCStatusCompletedEventHandler(ByVal sender As Object, ByVal e As CheckFinSysDSCStatusCompletedEventArgs)
    Public Delegate Sub CheckFinSysLicCompletedEventHandler(ByVal sender As Object, ByVal e As CheckFinSysLicCompletedEventArgs)
    Public Delegate Sub CheckSapb1DSCStatusCompletedEventHandler(ByVal sender As Object, ByVal e As CheckSapb1DSCStatusCompletedEventArgs)
    Public Delegate Sub CheckSapb1LicCompletedEventHandler(ByVal sender As Object, ByVal e As CheckSapb1LicCompletedEventArgs)
    Public Delegate Sub CheckSrvCompletedEventHandler(ByVal sender As Object, ByVal e As CheckSrvCompletedEventArgs)
    Public Delegate Sub CheckSrvGenCompletedEventHandler(ByVal sender As Object, ByVal e As CheckSrvGenCompletedEventArgs)
    Public Delegate Sub CheckvalidityCompletedEventHandler(ByVal sender As Object, ByVal e As CheckvalidityCompletedEventArgs)
    Public Delegate Sub CheckvalidityForTDCompletedEventHandler(ByVal sender As Object, ByVal e As CheckvalidityForTDCompletedEventArgs)
    Public Delegate Sub GetCusIDCompletedEventHandler(ByVal sender As Object, ByVal e As GetCusIDCompletedEventArgs)
    Public Delegate Sub GetMsgDetailCompletedEventHandler(ByVal sender As Object, ByVal e As GetMsgDetailCompletedEventArgs)
    Public Delegate Sub GetMsgDetailNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetMsgDetailNewCompletedEventArgs)
    Public Delegate Sub GetPayDetailCompletedEventHandler(ByVal sender As Object, ByVal e As GetPayDetailCompletedEventArgs)
    Public Delegate Sub GetPayDetailWebCompletedEventHandler(ByVal sender As Object, ByVal e As GetPayDetailWebCompletedEventArgs)
    Public Delegate Sub GetServerCompletedEventHandler(ByVal sender As Object, ByVal e As GetServerCompletedEventArgs)
    Public Delegate Sub GetSigCompletedEventHandler(ByVal sender As Object, ByVal e As GetSigCompletedEventArgs)
    Public Delegate Sub GetSigFromByteCompletedEventHandler(ByVal sender As Object, ByVal e As GetSigFromByteCompletedEventArgs)
    Public Delegate Sub GetVerDetailCompletedEventHandler(ByVal sender As Object, ByVal e As GetVerDetailCompletedEventArgs)
    Public Delegate Sub getBalanceSMSCompletedEventHandler(ByVal sender As Object, ByVal e As getBalanceSMSCompletedEventArgs)
    Public Delegate Sub getClientCompletedEventHandler(ByVal sender As Object, ByVal e As getClientCompletedEventArgs)
    Public Delegate Sub newgetBalanceSMSCompletedEventHandler(ByVal sender As Object, ByVal e As newgetBalanceSMSCompletedEventArgs)
    Public Delegate Sub updatevalidityForTDCompletedEventHandler(ByVal sender As Object, ByVal e As updatevalidityForTDCompletedEventArgs)
    Public Delegate Sub updatevalidityForTDStatusCompletedEventHandler(ByVal sender As Object, ByVal e As updatevalidityForTDStatusCompletedEventArgs)
    Public Delegate Sub GetSig_ByteCompletedEventHandler(ByVal sender As Object, ByVal e As GetSig_ByteCompletedEventArgs)
    ''' <summary>
    ''' From here to the end of the list, each delegate pairs with an EventArgs class declared
    ''' further down this file, in the same order.
    ''' </summary>
    Public Delegate Sub AllowedAppCoreCompletedEventHandler(ByVal sender As Object, ByVal e As AllowedAppCoreCompletedEventArgs)
    Public Delegate Sub CalculateTaxoldCompletedEventHandler(ByVal sender As Object, ByVal e As CalculateTaxoldCompletedEventArgs)
    Public Delegate Sub CheckvalidityForTDNew1CompletedEventHandler(ByVal sender As Object, ByVal e As CheckvalidityForTDNew1CompletedEventArgs)
    Public Delegate Sub CheckvalidityForTDNewCompletedEventHandler(ByVal sender As Object, ByVal e As CheckvalidityForTDNewCompletedEventArgs)
    Public Delegate Sub GetBannerCompletedEventHandler(ByVal sender As Object, ByVal e As GetBannerCompletedEventArgs)
    Public Delegate Sub GetMaildomaindetailCompletedEventHandler(ByVal sender As Object, ByVal e As GetMaildomaindetailCompletedEventArgs)
    Public Delegate Sub GetPassKeyCompletedEventHandler(ByVal sender As Object, ByVal e As GetPassKeyCompletedEventArgs)
    Public Delegate Sub GetPassKeyNewCompletedEventHandler(ByVal sender As Object, ByVal e As GetPassKeyNewCompletedEventArgs)
    Public Delegate Sub LogTdsDetailCompletedEventHandler(ByVal sender As Object, ByVal e As LogTdsDetailCompletedEventArgs)
    Public Delegate Sub SaveDetailTestCompletedEventHandler(ByVal sender As Object, ByVal e As SaveDetailTestCompletedEventArgs)
    Public Delegate Sub SetPassKeyCompletedEventHandler(ByVal sender As Object, ByVal e As SetPassKeyCompletedEventArgs)
    Public Delegate Sub UploadBannerCompletedEventHandler(ByVal sender As Object, ByVal e As UploadBannerCompletedEventArgs)
    Public Delegate Sub getActivationDateCompletedEventHandler(ByVal sender As Object, ByVal e As getActivationDateCompletedEventArgs)

    ''' <summary>
    ''' Completion data for AllowedAppCore: results holds the operation's returned values in order,
    ''' and Result reads index 0. Every EventArgs class below follows this layout, differing only in
    ''' the result type and, for LogTdsDetail, a second value.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class AllowedAppCoreCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Stores the array reference passed in; the array is not copied, so it must stay unchanged
        ''' until handlers have read Result.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend keeps construction inside this assembly; MyBase.New records the exception, cancel
        ''' flag and user state that Error, Cancelled, UserState and RaiseExceptionIfNecessary later
        ''' report.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' RaiseExceptionIfNecessary throws InvalidOperationException when the call was
                ' cancelled and a TargetInvocationException wrapping Error when it failed, so
                ' Result is readable only after a successful call and handlers check Cancelled and
                ' Error first.
                RaiseExceptionIfNecessary
                ' A Nothing in results(0) comes back as Nothing rather than an empty string.
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same layout as AllowedAppCoreCompletedEventArgs, for CalculateTaxold, with a string result
    ''' at index 0.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class CalculateTaxoldCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' CheckvalidityForTDNew1 returns bytes rather than text; the class is otherwise identical to
    ''' the one for CheckvalidityForTDNew below.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class CheckvalidityForTDNew1CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                RaiseExceptionIfNecessary
                ' The cast hands back the same array object held in results, not a copy, so a
                ' handler that changes its bytes changes what later readers of Result see.
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same byte-array result as the New1 variant; each operation keeps its own class because each
    ''' delegate above names its own argument type.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class CheckvalidityForTDNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                RaiseExceptionIfNecessary
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class GetBannerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the banner as the BannerDetail declared in this file, not a type from the
        ''' imported namespace.
        ''' </summary>
        Public ReadOnly Property Result() As BannerDetail
            Get
                RaiseExceptionIfNecessary
                ' A value of any other class in results(0) throws InvalidCastException here;
                ' Nothing passes through unchanged.
                Return CType(Me.results(0), BannerDetail)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class GetMaildomaindetailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' The DataSet is returned as received, with whatever tables the service filled; no schema
        ''' is checked here.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                RaiseExceptionIfNecessary
                Return CType(Me.results(0), System.Data.DataSet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' GetPassKey and GetPassKeyNew both complete with a single string and share this layout; only
    ''' the operation they belong to differs.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class GetPassKeyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class GetPassKeyNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class LogTdsDetailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Typed as Object, so the cast below changes nothing and callers must convert the value
        ''' themselves.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                RaiseExceptionIfNecessary
                Return CType(Me.results(0), Object)
            End Get
        End Property

        ''' <summary>
        ''' errorMsg reads the second slot, so results must hold at least two entries; like Result
        ''' it throws on a failed or cancelled call, so the message text cannot be read when Error
        ''' is set.
        ''' </summary>
        Public ReadOnly Property errorMsg() As String
            Get
                RaiseExceptionIfNecessary
                Return CType(Me.results(1), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' SaveDetailTest completes with a single string at index 0.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class SaveDetailTestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' SetPassKey completes with a number rather than text, unlike the GetPassKey pair above.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class SetPassKeyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                RaiseExceptionIfNecessary
                ' Converting the Object slot to Integer turns Nothing into 0, so an absent value
                ' reads the same as a returned 0.
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' UploadBanner's completion carries only a string result at index 0.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class UploadBannerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                RaiseExceptionIfNecessary
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class getActivationDateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' getActivationDate completes with an Integer, not a Date; any meaning of the number is
        ''' left to the handler.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                RaiseExceptionIfNecessary
                ' As with SetPassKey, Nothing in results(0) converts to 0 instead of throwing.
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

End Namespace
