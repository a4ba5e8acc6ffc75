Option Strict Off
Option Explicit On

' The rest of the help-video web-service proxy: its data class, the completion delegates and the
' *CompletedEventArgs its background calls raise.
Namespace WebHelpService

    ''' <summary>
    ''' Element type of getVideolinkCompletedEventArgs.Result. It declares no members here, so an
    ''' array of it tells a handler how many entries came back and nothing more.
    ''' </summary>
    Public Class videodetail
    End Class

    ''' <summary>
    ''' Unlike the handlers below, this one gets the base AsyncCompletedEventArgs: the unpack call
    ''' hands back no value, so a handler learns only the error, whether it was cancelled, and the
    ''' user state.
    ''' </summary>
    Public Delegate Sub UnpackResourceCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    ''' <summary>
    ''' Every remaining handler gets its own args class, whose Result property holds the value the
    ''' call returned.
    ''' </summary>
    Public Delegate Sub HelloWorldCompletedEventHandler(ByVal sender As Object, ByVal e As HelloWorldCompletedEventArgs)
    Public Delegate Sub getVideolinkCompletedEventHandler(ByVal sender As Object, ByVal e As getVideolinkCompletedEventArgs)
    Public Delegate Sub GetTopicMasterCompletedEventHandler(ByVal sender As Object, ByVal e As GetTopicMasterCompletedEventArgs)
    Public Delegate Sub DeleteTopicCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteTopicCompletedEventArgs)
    Public Delegate Sub InsertTopicCompletedEventHandler(ByVal sender As Object, ByVal e As InsertTopicCompletedEventArgs)
    Public Delegate Sub UpdateTopicCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateTopicCompletedEventArgs)
    Public Delegate Sub UpdateTopicContentCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateTopicContentCompletedEventArgs)
    Public Delegate Sub IsUserValidCompletedEventHandler(ByVal sender As Object, ByVal e As IsUserValidCompletedEventArgs)
    Public Delegate Sub GetVersionCompletedEventHandler(ByVal sender As Object, ByVal e As GetVersionCompletedEventArgs)
    Public Delegate Sub GetProductMasterCompletedEventHandler(ByVal sender As Object, ByVal e As GetProductMasterCompletedEventArgs)
    Public Delegate Sub GetTopicPageDataCompletedEventHandler(ByVal sender As Object, ByVal e As GetTopicPageDataCompletedEventArgs)

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members instead of into them.
    ''' DesignerCategory("code") makes the designer open the class as code, not as a design surface.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class HelloWorldCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' All the values the finished call returned. Result reads only element 0, so an array with
        ''' no elements makes Result throw IndexOutOfRangeException.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend limits construction to this assembly. The base constructor keeps the exception,
        ''' cancelled flag and user state that RaiseExceptionIfNecessary checks later.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As String
            Get
                ' Throws before the value is touched: a TargetInvocationException wrapping Error
                ' when the call failed, or an InvalidOperationException when it was cancelled. A
                ' handler must check Error or Cancelled first or expect that throw.
                RaiseExceptionIfNecessary
                ' A Nothing element gives Nothing. A non-string element goes through VB
                ' conversion, so a boxed 5 comes back as "5".
                Return CType(Me.results(0), String)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class getVideolinkCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As videodetail()
            Get
                ' The same guard as above, here and in every Result below, so no Result returns a
                ' value from a failed or cancelled call.
                RaiseExceptionIfNecessary
                ' An array cast performs no element conversion. If the stored object is not an
                ' array of videodetail, this throws InvalidCastException.
                Return CType(Me.results(0), videodetail())
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class GetTopicMasterCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                RaiseExceptionIfNecessary
                ' The raw bytes come back as sent, and the caller decodes them. A Nothing element
                ' gives Nothing, not an empty array.
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class DeleteTopicCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' The call's integer reply. This class gives no meaning to particular values.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                RaiseExceptionIfNecessary
                ' VB conversion from Object: a Nothing element gives 0, and a string such as "7"
                ' gives 7. Text that is not a number throws InvalidCastException.
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class InsertTopicCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                RaiseExceptionIfNecessary
                ' Same unpacking as DeleteTopic: Nothing gives 0.
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class UpdateTopicCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                RaiseExceptionIfNecessary
                ' Same integer unpacking: Nothing gives 0, numeric text is parsed.
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class UpdateTopicContentCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                RaiseExceptionIfNecessary
                ' Same integer unpacking as the other topic calls.
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class IsUserValidCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                RaiseExceptionIfNecessary
                ' An integer here too. A reply of Nothing reads as 0, the same as a real 0.
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class GetVersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Integer
            Get
                RaiseExceptionIfNecessary
                ' Integer unpacking: a Nothing element reads as 0.
                Return CType(Me.results(0), Integer)
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class GetProductMasterCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                RaiseExceptionIfNecessary
                ' Raw bytes again, left for the caller to decode. Nothing stays Nothing.
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class

    <System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code")>
    Public Class GetTopicPageDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As Byte()
            Get
                RaiseExceptionIfNecessary
                ' Same byte unpacking as GetTopicMaster and GetProductMaster.
                Return CType(Me.results(0), Byte())
            End Get
        End Property
    End Class

End Namespace
