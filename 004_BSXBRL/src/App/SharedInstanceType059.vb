Namespace Global.App
    Public NotInheritable Class SharedInstanceType059
        Public Shared Function GetStatus(reply As Object) As Object
            Return reply.Status
        End Function
    End Class
End Namespace
