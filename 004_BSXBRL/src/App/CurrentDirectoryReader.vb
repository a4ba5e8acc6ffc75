Namespace Global.App
    Public NotInheritable Class CurrentDirectoryReader
        Public Shared Function GetPath() As String
            ' The working directory is process-wide, so another thread's SetCurrentDirectory
            ' changes this result.
            Return IO.Directory.GetCurrentDirectory()
        End Function
    End Class
End Namespace
