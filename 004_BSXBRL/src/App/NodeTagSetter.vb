Namespace Global.App
    Public NotInheritable Class NodeTagSetter
        Public Shared Sub SetTag(node, value)
            ' Stores value in the node's Tag by late binding.
            node.Tag = value
        End Sub
    End Class
End Namespace
