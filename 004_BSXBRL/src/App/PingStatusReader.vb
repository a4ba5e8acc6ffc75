Namespace Global.App
    Public NotInheritable Class PingStatusReader
        Public Shared Function GetStatus(reply As Object) As Object
            ' Late-bound read of the reply's Status, untyped.
            Return reply.Status
        End Function
    End Class
End Namespace
