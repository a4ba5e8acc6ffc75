Namespace Global.App
    Public NotInheritable Class SingletonHolder3663
        Public Shared Function GetStatusCode(response As Object) As Integer
            Return response.StatusCode
        End Function
    End Class
End Namespace
