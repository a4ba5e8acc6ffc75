Namespace Global.App
    Public NotInheritable Class SingletonHolder3224
        Public Shared Function GetResponse(request As Object) As Object
            Return request.GetResponse()
        End Function
    End Class
End Namespace
