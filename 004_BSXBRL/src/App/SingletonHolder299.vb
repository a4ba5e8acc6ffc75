Namespace Global.App
    Public NotInheritable Class SingletonHolder299
        Public Shared Function GetPeriod(node As Object) As Object
            Return node.Period
        End Function
    End Class
End Namespace
