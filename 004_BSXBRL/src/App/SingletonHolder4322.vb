Namespace Global.App
    Public NotInheritable Class SingletonHolder4322
        Public Shared Function ToBoolean(value As Object) As Boolean
            Return CBool(value)
        End Function
    End Class
End Namespace
