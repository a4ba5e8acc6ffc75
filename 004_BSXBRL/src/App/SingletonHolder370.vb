Namespace Global.App
    Public NotInheritable Class SingletonHolder370
        Public Shared Function IsMatch(value As Object, pattern As Object) As Boolean
            Return CStr(value) Like CStr(pattern)
        End Function
    End Class
End Namespace
