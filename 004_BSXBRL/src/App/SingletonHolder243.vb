Namespace Global.App
    Public NotInheritable Class SingletonHolder243
        Public Shared Sub ClearProxy(proxy As Object)
            proxy.Clear()
        End Sub
    End Class
End Namespace
