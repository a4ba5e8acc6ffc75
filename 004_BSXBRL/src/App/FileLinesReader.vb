Namespace Global.App
    Public NotInheritable Class FileLinesReader
        Public Shared Function ReadLines(path As Object) As String()
            ' Returns each line of the file as one array item, without its line ending.
            Return IO.File.ReadAllLines(CStr(path))
        End Function
    End Class
End Namespace
