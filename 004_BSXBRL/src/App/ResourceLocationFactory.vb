' Makes the download library's resource location, found among the loaded assemblies.
Namespace Global.App
    Public NotInheritable Class ResourceLocationFactory
        Public Shared Function CreateLocation() As Object
            Return Activator.CreateInstance(AppDomain.CurrentDomain.GetAssemblies().SelectMany(Function(a) a.GetTypes()).First(Function(t) t.Name = "ResourceLocation"))
        End Function
    End Class
End Namespace
