Namespace Global.App
    Public NotInheritable Class TextFileOpener
        ''' <summary>
        ''' Opens the file for UTF-8 reading and throws if it is missing; the caller disposes the
        ''' reader. OpenReader is identical.
        ''' </summary>
        Public Shared Function OpenText(path As Object) As IO.StreamReader
            Return IO.File.OpenText(CStr(path))
        End Function
        Public Shared Function OpenReader(path As Object) As IO.StreamReader
            Return IO.File.OpenText(CStr(path))
        End Function
    End Class
End Namespace
