Namespace Global.App
    Public NotInheritable Class InstanceHolder211
        Public Shared Function GetReply(e)
            Return e.Reply
        End Function
    End Class
End Namespace
