Namespace Global.App
    ''' <summary>
    ''' Reads DownloadedLength late-bound from the manager; the member is resolved only at run time.
    ''' </summary>
    Public NotInheritable Class DownloadProgressReader
        Public Shared Function GetDownloadedLength(manager As Object) As Object
            Return manager.DownloadedLength
        End Function
    End Class
End Namespace
