Namespace Global.App
    Public NotInheritable Class PendingEventsProcessor
        ''' <summary>
        ''' All six methods call Application.DoEvents, which runs queued window messages at once.
        ''' Clicks and repaints can therefore run before the caller continues.
        ''' </summary>
        Public Shared Sub DoEvents()
            Application.DoEvents()
        End Sub
        Public Shared Sub Run()
            Application.DoEvents()
        End Sub
        Public Shared Sub Process()
            Application.DoEvents()
        End Sub
        Public Shared Sub ProcessEvents()
            Application.DoEvents()
        End Sub
        Public Shared Sub Execute()
            Application.DoEvents()
        End Sub
        Public Shared Sub Invoke()
            Application.DoEvents()
        End Sub
    End Class
End Namespace
