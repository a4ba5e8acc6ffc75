Namespace Global.App
    Public NotInheritable Class NodeNameSetter
        ''' <summary>
        ''' Apply, SetName and SetKey are interchangeable. Each assigns name to the node's Name
        ''' property by late binding.
        ''' </summary>
        Public Shared Sub Apply(node As Object, name As Object)
            node.Name = name
        End Sub
        Public Shared Sub SetName(node As Object, name As Object)
            node.Name = name
        End Sub
        Public Shared Sub SetKey(node As Object, name As Object)
            node.Name = name
        End Sub
    End Class
End Namespace
