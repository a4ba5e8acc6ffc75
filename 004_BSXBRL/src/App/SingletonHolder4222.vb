Namespace Global.App
    Public NotInheritable Class SingletonHolder4222
        Public Shared Sub ClearParameters(parameters As Object)
            parameters.Clear()
        End Sub
    End Class
End Namespace
