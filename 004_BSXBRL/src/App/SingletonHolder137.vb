Namespace Global.App
    Public NotInheritable Class SingletonHolder137
        Public Shared Function GetElement(node As Object) As Object
            Return node.Tag
        End Function
    End Class
End Namespace
