' Reads the download library's CLICore.Extensions, found among the loaded assemblies.
Namespace Global.App
    Public NotInheritable Class DownloadExtensionsReader
        Public Shared Function GetExtensions() As Object
            Return AppDomain.CurrentDomain.GetAssemblies().SelectMany(Function(a) a.GetTypes()).First(Function(t) t.Name = "CLICore").GetProperty("Extensions").GetValue(Nothing, Nothing)
        End Function
    End Class
End Namespace
