Namespace Global.App
    Public NotInheritable Class SingletonHolder145
        Public Shared Function Count(list As Object) As Integer
            Return list.Count
        End Function
    End Class
End Namespace
