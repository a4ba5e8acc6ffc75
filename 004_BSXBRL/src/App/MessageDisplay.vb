Namespace Global.App
    Public NotInheritable Class MessageDisplay
        Public Shared Sub Show(milliseconds)
            System.Threading.Thread.Sleep(CInt(milliseconds))
        End Sub
        Public Shared Sub Wait(milliseconds)
            Show(milliseconds)
        End Sub
        Public Shared Sub Pause(milliseconds)
            Show(milliseconds)
        End Sub
        Public Shared Sub SetState(milliseconds)
            Show(milliseconds)
        End Sub
        Public Shared Sub SetMode(milliseconds)
            Show(milliseconds)
        End Sub
        Public Shared Sub Send(milliseconds)
            Show(milliseconds)
        End Sub
        Public Shared Sub ShowWait(milliseconds)
            Show(milliseconds)
        End Sub
        Public Shared Sub SetProgress(milliseconds)
            Show(milliseconds)
        End Sub
        Public Shared Sub SetStatus(milliseconds)
            Show(milliseconds)
        End Sub
    End Class
End Namespace
