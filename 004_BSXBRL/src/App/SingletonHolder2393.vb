Namespace Global.App
    Public NotInheritable Class SingletonHolder2393
        Public Shared Function GetItem(groups As Object, index As Object) As Object
            Return groups(index)
        End Function
    End Class
End Namespace
