Namespace Global.App
    Public NotInheritable Class ZipReleaser
        ''' <summary>
        ''' Makes the same late-bound Dispose as ZipCloser.Release, so Nothing makes the call throw.
        ''' </summary>
        Public Shared Sub Release(zip)
            zip.Dispose()
        End Sub
    End Class
End Namespace
