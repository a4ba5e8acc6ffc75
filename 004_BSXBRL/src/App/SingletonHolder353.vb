Namespace Global.App
    Public NotInheritable Class SingletonHolder353
        Public Shared Function GetAttribute(node As Object, name As Object) As Object
            Return node.GetAttribute(name)
        End Function
    End Class
End Namespace
