Namespace Global.App
    Public NotInheritable Class SingletonHolder2875
        Public Shared Sub StartThread(thread As Threading.Thread)
            thread.Start()
        End Sub
    End Class
End Namespace
