Namespace Global.App
    Public NotInheritable Class DirectoryProvider
        Public Shared Function GetDirectory() As String
            ' The folder of the running executable, independent of the current directory.
            Return Application.StartupPath
        End Function
    End Class
End Namespace
