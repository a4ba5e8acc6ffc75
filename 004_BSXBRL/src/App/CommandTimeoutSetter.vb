Namespace Global.App
    Public NotInheritable Class CommandTimeoutSetter
        ''' <summary>
        ''' Sets CommandTimeout in seconds. On an ADO.NET command, 0 means wait without limit and a
        ''' negative value throws. Apply and SetValue are identical.
        ''' </summary>
        Public Shared Sub SetTimeout(cmd, seconds)
            cmd.CommandTimeout = seconds
        End Sub
        Public Shared Sub Apply(cmd, seconds)
            cmd.CommandTimeout = seconds
        End Sub
        Public Shared Sub SetValue(cmd, seconds)
            cmd.CommandTimeout = seconds
        End Sub
    End Class
End Namespace
