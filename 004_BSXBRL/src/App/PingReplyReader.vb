Namespace Global.App
    Public NotInheritable Class PingReplyReader
        Public Shared Function GetReply(e)
            ' Late-bound read of the event's Reply, untyped.
            Return e.Reply
        End Function
    End Class
End Namespace
