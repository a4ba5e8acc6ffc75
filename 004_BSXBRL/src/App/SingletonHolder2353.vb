Namespace Global.App
    Public NotInheritable Class SingletonHolder2353
        Public Shared Function GetCol(position As Object) As Integer
            Return position.Col
        End Function
    End Class
End Namespace
