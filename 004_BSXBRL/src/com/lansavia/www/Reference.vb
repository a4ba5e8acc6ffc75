' Wraps the outcome of each asynchronous web-service operation in this namespace in its own
' completion-event argument class, and every class has the same shape. Each class keeps the object
' array given to its Friend constructor and passes the error, cancellation flag and caller state
' on to AsyncCompletedEventArgs. Reading Result first lets the base class throw if the call failed
' or was cancelled, and only then converts element 0 of the array to the operation's return type.
' The classes share no state, and the array is fixed at construction, so Result gives the same
' value on every read. With Option Strict Off, implicit narrowing and late binding are allowed
' throughout, while Option Explicit On still requires every variable to be declared.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.lansavia.www
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members, and DesignerCategory "code"
    ''' makes design tools open the class as plain code. This class carries a byte-array payload for
    ''' the CheckvalidityForTD operation.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class CheckvalidityForTDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the raw return values in the order they were supplied. Only index 0 is ever read,
        ''' so any later elements are ignored. The array reference is stored as it is, so later
        ''' changes to that array by its creator show through Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Being Friend, the constructor can only be called by code in this assembly; outside code
        ''' can read instances but not create them. The base constructor records exception,
        ''' cancelled and userState as Error, Cancelled and UserState, which Result checks later.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException that wraps Error
                ' when the call failed, or an InvalidOperationException when it was cancelled. As
                ' a result, the array is only touched after a completion with no error and no
                ' cancellation. Without this check, a failed call would show up as an index or
                ' null error instead of the real fault.
                RaiseExceptionIfNecessary
                ' A cast to Byte() does no conversion, so element 0 must already be a byte array
                ' or Nothing, or an InvalidCastException is raised. A null results array raises
                ' NullReferenceException, and an empty one raises IndexOutOfRangeException.
                Return CType((Me.results(0)),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for the updatevalidityForTD operation, whose result has no fixed type.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class updatevalidityForTDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same rule as the other results arrays: only the first element is used.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Only code in this assembly can create instances. The exception and cancellation values
        ''' given here decide whether Result throws.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Because Result is typed Object, callers receive whatever element 0 holds, including
        ''' Nothing, and must test its runtime type themselves before using it.
        ''' </summary>
        Public ReadOnly Property Result() As Object
            Get
                RaiseExceptionIfNecessary
                ' Converting Object to Object changes nothing, so no InvalidCastException can come
                ' from this line. Only the base-class check or a missing or empty array can make
                ' the read fail.
                Return CType((Me.results(0)),Object)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for updatevalidityForTDStatus. It has the same untyped Object result as
    ''' updatevalidityForTD, so the same caller-side type checks apply.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class updatevalidityForTDStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Object
            Get
                ' A cancelled call makes this throw InvalidOperationException even if a value was
                ' supplied in the array.
                RaiseExceptionIfNecessary
                Return CType((Me.results(0)),Object)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for Checkvalidity. Unlike CheckvalidityForTD, which returns bytes, this
    ''' operation exposes its first result as an untyped Object.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class CheckvalidityCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Object
            Get
                RaiseExceptionIfNecessary
                ' Element 0 is returned as it is. A Nothing here does not mean failure, because
                ' failures are reported by the exception thrown just above.
                Return CType((Me.results(0)),Object)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for CheckSrv, whose result is read as text.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class CheckSrvCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                RaiseExceptionIfNecessary
                ' CType to String follows Visual Basic conversion rules. Nothing stays Nothing, a
                ' string is returned unchanged, and values such as numbers become their text form
                ' instead of being rejected; for example, an Integer 5 reads as "5".
                Return CType((Me.results(0)),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for CheckSrvGen. Its text result is converted the same way as
    ''' CheckSrv's.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class CheckSrvGenCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                RaiseExceptionIfNecessary
                Return CType((Me.results(0)),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for GetMsgDetailNew, whose result is a Boolean flag.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class GetMsgDetailNewCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                RaiseExceptionIfNecessary
                ' CType to Boolean follows Visual Basic conversion rules. Nothing becomes False,
                ' so a missing value reads the same as a real False. Numbers map nonzero to True,
                ' so 1 gives True and 0 gives False. A string must parse as a Boolean or a number,
                ' or an InvalidCastException is thrown.
                Return CType((Me.results(0)),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for GetMsgDetail. The Boolean conversion here works like
    ''' GetMsgDetailNew's, including Nothing reading as False.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class GetMsgDetailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                ' If an error was recorded, this throws before the conversion, so a failed call
                ' never comes out as False.
                RaiseExceptionIfNecessary
                Return CType((Me.results(0)),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for GetVerDetail, with a Boolean result.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class GetVerDetailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                RaiseExceptionIfNecessary
                Return CType((Me.results(0)),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for GetPayDetail, with a Boolean result.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class GetPayDetailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                RaiseExceptionIfNecessary
                Return CType((Me.results(0)),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for GetPayDetailWeb. It has the same Boolean conversion as GetPayDetail
    ''' but is a separate class, so changing one does not affect the other.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class GetPayDetailWebCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                RaiseExceptionIfNecessary
                Return CType((Me.results(0)),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for GetSig_Byte, whose result is a byte array.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class GetSig_ByteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                RaiseExceptionIfNecessary
                ' The returned array is the same instance held in element 0, not a copy, so a
                ' caller that changes it also changes what later reads of Result return.
                Return CType((Me.results(0)),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for GetSig. It uses the same unconverted Byte() cast, so element 0 must
    ''' really be a byte array or Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class GetSigCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                RaiseExceptionIfNecessary
                Return CType((Me.results(0)),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for GetSigFromByte, with a byte-array result.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class GetSigFromByteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Byte()
            Get
                RaiseExceptionIfNecessary
                Return CType((Me.results(0)),Byte())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for GetCusID, whose result is read as text.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class GetCusIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                RaiseExceptionIfNecessary
                ' Nothing passes through as Nothing, so callers must handle a missing identifier
                ' separately from an empty string.
                Return CType((Me.results(0)),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for ActivateSapb1Lic. Its Boolean result converts Nothing to False, as
    ''' the other Boolean classes do.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class ActivateSapb1LicCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                RaiseExceptionIfNecessary
                Return CType((Me.results(0)),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for CheckSapb1Lic, with a Boolean result.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class CheckSapb1LicCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                RaiseExceptionIfNecessary
                Return CType((Me.results(0)),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for CheckSapb1DSCStatus, with a Boolean result.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class CheckSapb1DSCStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                RaiseExceptionIfNecessary
                Return CType((Me.results(0)),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for ActivateFinSysLic, with a Boolean result.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class ActivateFinSysLicCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                RaiseExceptionIfNecessary
                Return CType((Me.results(0)),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for CheckFinSysDSCStatus, with a Boolean result.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class CheckFinSysDSCStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                RaiseExceptionIfNecessary
                Return CType((Me.results(0)),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for CheckFinSysLic, with a Boolean result.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class CheckFinSysLicCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                RaiseExceptionIfNecessary
                Return CType((Me.results(0)),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for GetServer, whose result is an Integer.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class GetServerCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                RaiseExceptionIfNecessary
                ' CType to Integer gives 0 for Nothing. A Double is rounded to the nearest even
                ' value, so 2.5 becomes 2 and 3.5 becomes 4. A value outside the Int32 range
                ' raises an OverflowException.
                Return CType((Me.results(0)),Integer)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for getClient, whose result is read as text.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class getClientCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                RaiseExceptionIfNecessary
                Return CType((Me.results(0)),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for getBalanceSMS, whose result is a Double.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class getBalanceSMSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Double
            Get
                RaiseExceptionIfNecessary
                ' CType to Double gives 0 for Nothing, so a missing value reads the same as a zero
                ' balance. An Integer widens exactly, so 12 becomes 12.0, and a numeric string is
                ' parsed.
                Return CType((Me.results(0)),Double)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for newgetBalanceSMS. Its Double conversion matches getBalanceSMS,
    ''' including Nothing reading as 0.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class newgetBalanceSMSCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Double
            Get
                RaiseExceptionIfNecessary
                Return CType((Me.results(0)),Double)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for ActivateSenderID, whose result is read as text.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Class ActivateSenderIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                RaiseExceptionIfNecessary
                ' The string conversion follows the same Visual Basic rules as the other text
                ' results, so a non-string value comes back as its text form.
                Return CType((Me.results(0)),String)
            End Get
        End Property
    End Class
    
End Namespace
