Namespace Global.App
    Public NotInheritable Class DirectoryCreator
        Public Shared Sub CreateDirectory(path As Object)
            ' Creates every missing parent folder. A folder that already exists is not an error.
            IO.Directory.CreateDirectory(CStr(path))
        End Sub
    End Class
End Namespace
