Namespace Global.App
    Public NotInheritable Class ZipCloser
        ''' <summary>
        ''' Dispose is called on zip late-bound. ZipReleaser.Release makes the same call.
        ''' </summary>
        Public Shared Sub Release(zip)
            zip.Dispose()
        End Sub
    End Class
End Namespace
