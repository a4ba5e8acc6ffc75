Namespace Global.App
    Public NotInheritable Class CrossThreadCheckSetter
        Public Shared Sub SetFlag(check As Boolean)
            ' The flag is Shared across the process. False stops the checks that raise
            ' InvalidOperationException when a control is touched from a non-UI thread.
            Control.CheckForIllegalCrossThreadCalls = check
        End Sub
        Public Shared Sub Configure(check As Boolean)
            ' Same setting as SetFlag.
            Control.CheckForIllegalCrossThreadCalls = check
        End Sub
    End Class
End Namespace
