' Wraps HttpWebRequest so that a series of GET or POST calls shares one cookie container and
' behaves like a browsing session. Both request methods build a request the same way: they apply
' the method, referer, cookies, accept type, user agent and content type, then copy the headers of
' a stored earlier response, then write any post data as UTF-8 before fetching the response.
' GetResponse reads the body as text and records the final URL in PreviousUrl. GetResponseStream
' hands the raw body stream to the caller. The copy constructor shares the cookie container and
' header collection with its source, so cookies gathered through either object are visible to
' both.
Imports System.Net
Imports System.IO
Imports System.Text

Public Class ExecuteHttpRequest
    Implements IDisposable

    Private disposedValue As Boolean = False        ' To detect redundant calls
    Private request As HttpWebRequest = Nothing
    Public response As HttpWebResponse = Nothing
    Private responseStream As Stream = Nothing
    ''' <summary>
    ''' Headers of an earlier response that are replayed onto each later request. It starts as an
    ''' empty collection, so nothing is replayed until IsPrevResponseHeader is set True after a
    ''' request.
    ''' </summary>
    Private prevResponseHeader As WebHeaderCollection = Nothing
    Private myCookieCollection As CookieContainer = Nothing
    Private strContentType As String
    Private strUserAgent As String = ""
    Private strAcceptType As String = ""
    Public PreviousUrl As String = ""

    Public Sub New()
        myCookieCollection = New CookieContainer
        prevResponseHeader = New WebHeaderCollection
        responseStream = Nothing
        request = Nothing
        response = Nothing
        PreviousUrl = ""
        ' No member changes this value, so the form-encoded content type is sent on every request,
        ' GETs included.
        strContentType = "application/x-www-form-urlencoded"
        strAcceptType = "text/html; application/xhtml+xml; application/xml"
        strUserAgent = "Mozilla/5.0 (Windows NT 6.1; WOW64; rv:10.0.2) Gecko/20100101 Firefox/10.0.2"
    End Sub
    ''' <summary>
    ''' Each field is copied by reference, so both objects point to the same cookie container,
    ''' header collection, request, response and stream.
    ''' </summary>
    Public Sub New(objExecuteHttpRequest As ExecuteHttpRequest)
        myCookieCollection = objExecuteHttpRequest.myCookieCollection
        prevResponseHeader = objExecuteHttpRequest.prevResponseHeader
        responseStream = objExecuteHttpRequest.responseStream
        request = objExecuteHttpRequest.request
        response = objExecuteHttpRequest.response
        PreviousUrl = objExecuteHttpRequest.PreviousUrl
        strContentType = objExecuteHttpRequest.strContentType
        strAcceptType = objExecuteHttpRequest.strAcceptType
        strUserAgent = objExecuteHttpRequest.strUserAgent
        disposedValue = objExecuteHttpRequest.disposedValue
    End Sub

    ''' <summary>
    ''' Later requests start with no cookies. Copies made earlier with the copy constructor keep the
    ''' old container.
    ''' </summary>
    Public Sub InitializeCookie()
        myCookieCollection = New CookieContainer
    End Sub

    ''' <summary>
    ''' The getter reports whether a header collection is stored, not whether it has entries, so a
    ''' new instance returns True. Setting True reads response.Headers, so a request must have
    ''' completed first.
    ''' </summary>
    Public Property IsPrevResponseHeader As Boolean
        Get
            Return prevResponseHeader IsNot Nothing
        End Get
        Set(value As Boolean)
            If value Then
                prevResponseHeader = response.Headers
            Else
                prevResponseHeader = Nothing
            End If

        End Set
    End Property

    Public Property UserAgentB As String
        Get
            Return strUserAgent
        End Get
        Set(value As String)
            strUserAgent = value
        End Set
    End Property

    Public Property AcceptType As String
        Get
            Return strAcceptType
        End Get
        Set(value As String)
            strAcceptType = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the whole response body. An empty Method leaves the HttpWebRequest default in place,
    ''' and an empty PostData sends no body.
    ''' </summary>
    Public Function GetResponse(ByVal URL As String, ByVal Method As String, ByVal KeepAlive As Boolean, ByVal Referer As String, ByVal PostData As String) As String

        request = CType(WebRequest.Create(URL), HttpWebRequest)
        request.KeepAlive = KeepAlive
        If Not String.IsNullOrEmpty(Method) Then
            request.Method = Method
        End If
        If Not String.IsNullOrEmpty(Referer) Then
            request.Referer = Referer
        End If
        ' Cookies set by the server are stored back into this same container, which carries the
        ' session into the next call.
        If myCookieCollection IsNot Nothing Then
            request.CookieContainer = myCookieCollection
        End If
        If Not String.IsNullOrEmpty(strAcceptType) Then
            request.Accept = strAcceptType
        End If
        If Not String.IsNullOrEmpty(strUserAgent) Then
            request.UserAgent = strUserAgent
        End If
        If Not String.IsNullOrEmpty(strContentType) Then
            request.ContentType = strContentType
        End If

        ' Every named header of the stored previous response is added to this request; entries
        ' with an empty or restricted name are skipped.
        If prevResponseHeader IsNot Nothing Then
            If prevResponseHeader.Keys IsNot Nothing Then
                For Each strKey As String In prevResponseHeader.Keys
                    If Not System.String.IsNullOrEmpty(strKey) AndAlso Not WebHeaderCollection.IsRestricted(strKey) Then
                        request.Headers.Add(strKey, prevResponseHeader.Item(strKey))
                    End If

                Next
            End If
        End If


        ' The body must be written before GetResponse is called. For example, "a=1&b=2" goes out
        ' as seven UTF-8 bytes.
        If Not String.IsNullOrEmpty(PostData) Then
            Using requestStream As Stream = request.GetRequestStream()
                Dim postBytes As Byte()
                postBytes = Encoding.UTF8.GetBytes(PostData)
                requestStream.Write(postBytes, 0, postBytes.Length)
                requestStream.Close()
            End Using
        End If
        request.AllowAutoRedirect = True
        ' Because AllowAutoRedirect is True, the response may come from a different address than
        ' URL. Non-success status codes surface here as a WebException.
        response = CType(request.GetResponse(), HttpWebResponse)

        Dim html As String = Nothing

        ' ResponseUri holds the address after any redirects, which a caller can pass as the
        ' Referer of the next call.
        PreviousUrl = response.ResponseUri.ToString
        ' Closes the stream kept from the previous call before it is replaced.
        If responseStream IsNot Nothing Then
            responseStream.Close()
        End If
        responseStream = response.GetResponseStream()
        ' The reader decodes as UTF-8 unless a byte order mark says otherwise. Disposing the
        ' reader also closes responseStream.
        Using sr As StreamReader = New StreamReader(responseStream)
            html = sr.ReadToEnd()
        End Using
        Return html
    End Function

    ''' <summary>
    ''' Builds the request exactly as GetResponse does, but returns the body unread and updates
    ''' neither PreviousUrl nor responseStream. The caller must close the returned stream.
    ''' </summary>
    Public Function GetResponseStream(ByVal imgUrl As String, ByVal Method As String, ByVal KeepAlive As Boolean, ByVal Referer As String, ByVal PostData As String) As Stream
        Try
            request = CType(WebRequest.Create(imgUrl), HttpWebRequest)
            request.KeepAlive = KeepAlive
            If Not String.IsNullOrEmpty(Method) Then
                request.Method = Method
            End If
            If Not String.IsNullOrEmpty(Referer) Then
                request.Referer = Referer
            End If

            If myCookieCollection IsNot Nothing Then
                request.CookieContainer = myCookieCollection
            End If
            If Not String.IsNullOrEmpty(strAcceptType) Then
                request.Accept = strAcceptType
            End If
            If Not String.IsNullOrEmpty(strUserAgent) Then
                request.UserAgent = strUserAgent
            End If
            If Not String.IsNullOrEmpty(strContentType) Then
                request.ContentType = strContentType
            End If

            If prevResponseHeader IsNot Nothing Then
                If prevResponseHeader.Keys IsNot Nothing Then
                    For Each strKey As String In prevResponseHeader.Keys
                        If Not System.String.IsNullOrEmpty(strKey) AndAlso Not WebHeaderCollection.IsRestricted(strKey) Then
                            request.Headers.Add(strKey, prevResponseHeader.Item(strKey))
                        End If
                    Next
                End If
            End If

            If Not String.IsNullOrEmpty(PostData) Then
                Using requestStream As Stream = request.GetRequestStream()
                    Dim postBytes As Byte()
                    postBytes = Encoding.UTF8.GetBytes(PostData)
                    requestStream.Write(postBytes, 0, postBytes.Length)
                    requestStream.Close()
                End Using
            End If
            response = DirectCast(request.GetResponse(), HttpWebResponse)
            Return response.GetResponseStream()
        Catch ex As Exception
            ' Only the message of the original exception is kept, so callers see a plain Exception
            ' rather than a WebException and get no inner exception.
            Throw New Exception("" & ex.Message)
        End Try
    End Function

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only the first call clears the fields. Nothing is closed here, since the references are
        ' simply dropped.
        If Not Me.disposedValue Then
            If disposing Then
                response = Nothing
                request = Nothing
                myCookieCollection = Nothing
                responseStream = Nothing
                prevResponseHeader = Nothing
                strContentType = Nothing
                PreviousUrl = Nothing
                strAcceptType = Nothing
                strUserAgent = Nothing

            End If
        End If
        Me.disposedValue = True
    End Sub

    ''' <summary>
    ''' Gives the same effect as Dispose under a stream-style name.
    ''' </summary>
    Sub Close()
        Me.Dispose()
    End Sub

End Class
