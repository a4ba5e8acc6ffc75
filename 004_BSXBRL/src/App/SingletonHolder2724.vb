Namespace Global.App
    Public NotInheritable Class SingletonHolder2724
        Public Shared Function GetTag(item As Object) As Object
            Return item.Tag
        End Function
    End Class
End Namespace
