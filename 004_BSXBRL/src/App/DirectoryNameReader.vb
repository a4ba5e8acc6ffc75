Namespace Global.App
    Public NotInheritable Class DirectoryNameReader
        Public Shared Function GetDirectory(path As Object) As String
            ' The folder part of the path, for example "C:\a" from "C:\a\b.txt". A root path gives
            ' Nothing.
            Return IO.Path.GetDirectoryName(CStr(path))
        End Function
    End Class
End Namespace
