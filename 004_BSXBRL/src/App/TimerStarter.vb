Namespace Global.App
    Public NotInheritable Class TimerStarter
        Public Shared Sub Start(timer As Object)
            ' Calls Start late-bound, which has the same effect as setting Enabled to True.
            timer.Start()
        End Sub
    End Class
End Namespace
