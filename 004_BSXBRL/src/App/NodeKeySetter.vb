Namespace Global.App
    Public NotInheritable Class NodeKeySetter
        Public Shared Sub SetName(node As Object, name As Object)
            ' SetName writes the value into the node's Name property.
            node.Name = name
        End Sub
        Public Shared Sub SetTag(node As Object, name As Object)
            ' SetTag writes the same value into Tag instead of Name.
            node.Tag = name
        End Sub
    End Class
End Namespace
