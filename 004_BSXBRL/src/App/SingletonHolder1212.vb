Namespace Global.App
    Public NotInheritable Class SingletonHolder1212
        Public Shared Function GetHref(node As Object) As Object
            Return node.Tag
        End Function
    End Class
End Namespace
