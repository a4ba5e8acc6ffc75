Namespace Global.App
    Public NotInheritable Class SingletonHolder387
        Public Shared Sub AddNode(nodes As Object, node As Object)
            nodes.Add(node)
        End Sub
    End Class
End Namespace
