Namespace Global.App
    Public NotInheritable Class SingletonHolder2733
        Public Shared Sub AbortThread(thread As Object)
            thread.Abort()
        End Sub
    End Class
End Namespace
