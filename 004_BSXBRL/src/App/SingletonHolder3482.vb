Namespace Global.App
    Public NotInheritable Class SingletonHolder3482
        Public Shared Function SelectNode(node As Object, xpath As Object) As Object
            Return node.SelectSingleNode(xpath)
        End Function
    End Class
End Namespace
