' Makes the download library's ProxyLAN, found among the loaded assemblies.
Namespace Global.App
    Public NotInheritable Class ProxyLanFactory
        Public Shared Function GetProxyLan() As Object
            Return Activator.CreateInstance(AppDomain.CurrentDomain.GetAssemblies().SelectMany(Function(a) a.GetTypes()).First(Function(t) t.Name = "ProxyLAN"))
        End Function
    End Class
End Namespace
