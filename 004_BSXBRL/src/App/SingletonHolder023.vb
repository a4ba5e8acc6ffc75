Namespace Global.App
    Public NotInheritable Class SingletonHolder023
        Public Shared Sub SetPriority(thread As Threading.Thread, priority As Threading.ThreadPriority)
            thread.Priority = priority
        End Sub
    End Class
End Namespace
