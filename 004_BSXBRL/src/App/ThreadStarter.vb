Namespace Global.App
    Public NotInheritable Class ThreadStarter
        Public Shared Sub StartThread(thread As Threading.Thread)
            ' Starting the same thread a second time throws ThreadStateException.
            thread.Start()
        End Sub
    End Class
End Namespace
