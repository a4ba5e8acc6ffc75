Namespace Global.App
    Public NotInheritable Class ReaderCloser
        Public Shared Sub Release(reader)
            ' Calls Dispose. ReaderHelper.Close calls Close instead.
            reader.Dispose()
        End Sub
    End Class
End Namespace
