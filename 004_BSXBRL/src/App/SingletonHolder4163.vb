Namespace Global.App
    Public NotInheritable Class SingletonHolder4163
        Public Shared Function GetColumns(range As Object) As Object
            Return range.Columns
        End Function
    End Class
End Namespace
