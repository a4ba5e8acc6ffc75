Namespace Global.App
    ''' <summary>
    ''' OpenWriter, CreateWriter and AppendText are identical: each opens a StreamWriter on the path
    ''' converted with CStr. With append True, text is added to the end of an existing file, and
    ''' with False the file is overwritten. The caller must dispose the writer.
    ''' </summary>
    Public NotInheritable Class StreamWriterFactory
        Public Shared Function OpenWriter(path As Object, append As Boolean) As IO.StreamWriter
            Return New IO.StreamWriter(CStr(path), append)
        End Function
        Public Shared Function CreateWriter(path As Object, append As Boolean) As IO.StreamWriter
            Return New IO.StreamWriter(CStr(path), append)
        End Function
        Public Shared Function AppendText(path As Object, append As Boolean) As IO.StreamWriter
            Return New IO.StreamWriter(CStr(path), append)
        End Function
    End Class
End Namespace
