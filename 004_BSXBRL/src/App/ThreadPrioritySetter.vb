Namespace Global.App
    Public NotInheritable Class ThreadPrioritySetter
        Public Shared Sub SetPriority(thread As Threading.Thread, priority As Threading.ThreadPriority)
            ' Can be set before or after the thread starts, but throws once the thread has ended.
            thread.Priority = priority
        End Sub
    End Class
End Namespace
