Namespace Global.App
    Public NotInheritable Class SingletonHolder191
        Public Shared Function GetBalance(element As Object) As Object
            Return element.Balance
        End Function
    End Class
End Namespace
