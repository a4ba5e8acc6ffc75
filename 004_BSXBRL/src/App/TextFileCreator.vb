Namespace Global.App
    Public NotInheritable Class TextFileCreator
        ''' <summary>
        ''' Creates the file, or overwrites it, for UTF-8 writing; the caller must dispose the
        ''' writer. CreateText is identical.
        ''' </summary>
        Public Shared Function CreateWriter(path As Object) As IO.StreamWriter
            Return IO.File.CreateText(CStr(path))
        End Function
        Public Shared Function CreateText(path As Object) As IO.StreamWriter
            Return IO.File.CreateText(CStr(path))
        End Function
    End Class
End Namespace
