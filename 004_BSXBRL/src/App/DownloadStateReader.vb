Namespace Global.App
    ''' <summary>
    ''' Reads the manager's State property late-bound and returns it unconverted.
    ''' </summary>
    Public NotInheritable Class DownloadStateReader
        Public Shared Function GetState(manager As Object) As Object
            Return manager.State
        End Function
    End Class
End Namespace
