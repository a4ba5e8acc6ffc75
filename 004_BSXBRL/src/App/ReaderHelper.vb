Namespace Global.App
    Public NotInheritable Class ReaderHelper
        Public Shared Sub Close(reader)
            ' Calls Close. ReaderCloser.Release calls Dispose instead.
            reader.Close()
        End Sub
    End Class
End Namespace
