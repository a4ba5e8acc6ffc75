Namespace Global.App
    Public NotInheritable Class SingletonHolder245
        Public Shared Function GetName(element As Object) As String
            Return element.Name
        End Function
    End Class
End Namespace
