Namespace Global.App
    Public NotInheritable Class WebProxyFactory
        Public Shared Function CreateProxy(address As Object) As Net.WebProxy
            Return New Net.WebProxy(CStr(address))
        End Function
    End Class
End Namespace
