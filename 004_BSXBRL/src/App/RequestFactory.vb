Namespace Global.App
    Public NotInheritable Class RequestFactory
        Public Shared Function Create(url) As Net.WebRequest
            ' The URL's scheme decides which request type is created. An unsupported scheme throws
            ' NotSupportedException.
            Return Net.WebRequest.Create(CStr(url))
        End Function
    End Class
End Namespace
