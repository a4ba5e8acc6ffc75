Namespace Global.App
    Public NotInheritable Class PathExistenceChecker
        Public Shared Function Exists(path As Object) As Boolean
            ' Exists and Check are True for an existing file or directory. An empty or invalid
            ' path gives False instead of throwing.
            Return IO.File.Exists(CStr(path)) OrElse IO.Directory.Exists(CStr(path))
        End Function
        Public Shared Function DirectoryExists(path As Object) As Boolean
            ' DirectoryExists is False when the path names a file.
            Return IO.Directory.Exists(CStr(path))
        End Function
        Public Shared Function Check(path As Object) As Boolean
            Return IO.File.Exists(CStr(path)) OrElse IO.Directory.Exists(CStr(path))
        End Function
    End Class
End Namespace
