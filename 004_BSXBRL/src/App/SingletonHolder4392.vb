Namespace Global.App
    Public NotInheritable Class SingletonHolder4392
        Public Shared Function TextOf(value As Object) As String
            Return CStr(value)
        End Function
    End Class
End Namespace
