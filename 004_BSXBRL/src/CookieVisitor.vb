Imports CefSharp

''' <summary>
''' Passes each cookie that CefSharp enumerates to listeners through the CookieFound event, and
''' keeps the enumeration going without ever asking for deletion.
''' </summary>
Public Class CookieVisitor
    Implements CefSharp.ICookieVisitor

    Public Event CookieFound(cookie As Cookie)

    Public Function Visit(cookie As Cookie, count As Integer, total As Integer, ByRef deleteCookie As Boolean) As Boolean Implements ICookieVisitor.Visit
        RaiseEvent CookieFound(cookie)
        Return True 'Lets keep the calls coming!
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
