' Stand-in for CefSharp (Chromium browser control; native Windows binaries, not available here): a browser that
' renders nothing. Loading finishes at once with an empty page, scripts report that no script engine ran, and the
' cookie store is empty. Only the members the 004 callers use.
Imports System.Threading.Tasks

Namespace CefSharp

    Public Enum LogSeverity
        [Default] = 0
        Verbose = 1
        Info = 2
        Warning = 3
        [Error] = 4
        Disable = 99
    End Enum

    Public Class Cookie
        Public Property Name As String
        Public Property Value As String
        Public Property Domain As String
        Public Property Path As String
    End Class

    Public Interface ICookieVisitor
        Inherits IDisposable
        Function Visit(ByVal cookie As Cookie, ByVal count As Integer, ByVal total As Integer, ByRef deleteCookie As Boolean) As Boolean
    End Interface

    ''' <summary>The cookie store: empty, since no page is ever loaded.</summary>
    Public Class CookieManager
        Private ReadOnly _cookies As New List(Of Cookie)
        Public Function VisitUrlCookies(ByVal url As String, ByVal includeHttpOnly As Boolean, ByVal visitor As ICookieVisitor) As Boolean
            Return VisitAllCookies(visitor)
        End Function
        Public Function VisitAllCookies(ByVal visitor As ICookieVisitor) As Boolean
            For i As Integer = 0 To _cookies.Count - 1
                Dim delete As Boolean = False
                If Not visitor.Visit(_cookies(i), i, _cookies.Count, delete) Then Exit For
            Next
            visitor.Dispose()
            Return True
        End Function
    End Class

    Public Class JavascriptResponse
        Public Property Success As Boolean
        Public Property Message As String
        Public Property Result As Object
    End Class

    Public Class Frame
        Public ReadOnly Property IsMain As Boolean = True
        Public Property Url As String = ""
        Public Function GetSourceAsync() As Task(Of String)
            Return Task.FromResult("")
        End Function
        Public Function EvaluateScriptAsync(ByVal script As String, Optional ByVal timeout As TimeSpan? = Nothing) As Task(Of JavascriptResponse)
            Return Task.FromResult(New JavascriptResponse With {.Success = False, .Message = "No script engine: this browser renders nothing."})
        End Function
    End Class

    Public Class Browser
        Public ReadOnly Property MainFrame As New Frame
    End Class

    Public Class LoadingStateChangedEventArgs
        Inherits EventArgs
        Public ReadOnly Property IsLoading As Boolean
        Public Sub New(ByVal isLoading As Boolean)
            Me.IsLoading = isLoading
        End Sub
    End Class

    Public Class FrameLoadEndEventArgs
        Inherits EventArgs
        Public ReadOnly Property Frame As Frame
        Public ReadOnly Property Url As String
        Public ReadOnly Property HttpStatusCode As Integer
        Public Sub New(ByVal frame As Frame, ByVal url As String)
            Me.Frame = frame
            Me.Url = url
        End Sub
    End Class

    Public NotInheritable Class Cef
        Private Shared ReadOnly _cookies As New CookieManager()
        Public Shared ReadOnly Property IsInitialized As Boolean
            Get
                Return _initialized
            End Get
        End Property
        Private Shared _initialized As Boolean

        ''' <summary>
        ''' The settings and both optional arguments are ignored, and this always returns True.
        ''' CefSharp's own Initialize starts the browser's processes, can fail, and can run only
        ''' once per process.
        ''' </summary>
        Public Shared Function Initialize(ByVal settings As WinForms.CefSettings, Optional ByVal performDependencyCheck As Boolean = True, Optional ByVal browserProcessHandler As Object = Nothing) As Boolean
            _initialized = True
            Return True
        End Function

        Public Shared Function GetGlobalCookieManager(Optional ByVal callback As Object = Nothing) As CookieManager
            Return _cookies
        End Function

        Public Shared Sub Shutdown()
            _initialized = False
        End Sub
    End Class

End Namespace

Namespace CefSharp.WinForms

    Public Class CefSettings
        Public Property LogSeverity As LogSeverity
        Public Property CachePath As String
    End Class

    Public Class ChromiumWebBrowser
        Inherits Control

        Private ReadOnly _browser As New Browser()
        Public Event LoadingStateChanged As EventHandler(Of LoadingStateChangedEventArgs)
        Public Event FrameLoadEnd As EventHandler(Of FrameLoadEndEventArgs)

        Public Sub New(Optional ByVal address As String = "")
            Me.Address = address
        End Sub

        Public Property Address As String

        Public ReadOnly Property IsBrowserInitialized As Boolean
            Get
                ' Always True here. In CefSharp it stays False until the underlying browser has
                ' been created.
                Return True
            End Get
        End Property

        Public Function GetBrowser() As Browser
            Return _browser
        End Function

        ''' <summary>"Loads" the address: nothing is fetched or shown; the load events follow at once.</summary>
        Public Sub Load(ByVal url As String)
            ' All three events are raised synchronously, before Load returns, and FrameLoadEnd
            ' reports status code 0. CefSharp raises them later, from its own threads, once the
            ' page has been fetched.
            Address = url
            _browser.MainFrame.Url = url
            RaiseEvent LoadingStateChanged(Me, New LoadingStateChangedEventArgs(True))
            RaiseEvent FrameLoadEnd(Me, New FrameLoadEndEventArgs(_browser.MainFrame, url))
            RaiseEvent LoadingStateChanged(Me, New LoadingStateChangedEventArgs(False))
        End Sub
    End Class

End Namespace
