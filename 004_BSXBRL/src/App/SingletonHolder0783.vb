Namespace Global.App
    Public NotInheritable Class SingletonHolder0783
        Public Shared Function GetList(taxonomy As Object, value As Boolean) As ArrayList
            Return taxonomy.GetList(value)
        End Function
    End Class
End Namespace
