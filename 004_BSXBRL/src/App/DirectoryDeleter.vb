Namespace Global.App
    Public NotInheritable Class DirectoryDeleter
        Public Shared Sub Delete(path As Object, recursive As Boolean)
            ' With recursive False, a folder that is not empty throws IOException. A missing
            ' folder throws DirectoryNotFoundException.
            IO.Directory.Delete(CStr(path), recursive)
        End Sub
        Public Shared Sub DeleteDirectory(path As Object, recursive As Boolean)
            ' Same as Delete.
            IO.Directory.Delete(CStr(path), recursive)
        End Sub
    End Class
End Namespace
