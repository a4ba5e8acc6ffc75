' Calls the download library's CLICore.GetDownloader, found among the loaded assemblies.
Namespace Global.App
    ''' <summary>
    ''' Looks through every loaded assembly's types for the first one named CLICore, whatever its
    ''' namespace, and calls its public static GetDownloader with the six arguments in this order.
    ''' First throws if no such type is loaded.
    ''' </summary>
    Public NotInheritable Class DownloaderFactory
        Public Shared Function GetDownloader(folder As Object, location As Object, mirrors As Object, path As Object, segments As Object, retries As Object) As Object
            Return AppDomain.CurrentDomain.GetAssemblies().SelectMany(Function(a) a.GetTypes()).First(Function(t) t.Name = "CLICore").InvokeMember("GetDownloader", Reflection.BindingFlags.InvokeMethod Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static, Nothing, Nothing, New Object() {folder, location, mirrors, path, segments, retries})
        End Function
    End Class
End Namespace
