Namespace Global.App
    Public NotInheritable Class ArchiveStreamFactory
        Public Shared Function CreateFile(path) As IO.FileStream
            ' File.Create creates the file, or truncates it if it exists, and returns it open. The
            ' caller must dispose the stream.
            Return IO.File.Create(CStr(path))
        End Function
    End Class
End Namespace
