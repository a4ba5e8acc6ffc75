Namespace Global.App
    Public NotInheritable Class ProxySettingsClearer
        ''' <summary>
        ''' Clear is looked up at run time on whatever object is passed in.
        ''' </summary>
        Public Shared Sub ClearProxy(proxy As Object)
            proxy.Clear()
        End Sub
    End Class
End Namespace
