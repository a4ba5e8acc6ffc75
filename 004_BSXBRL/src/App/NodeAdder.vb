Namespace Global.App
    Public NotInheritable Class NodeAdder
        ''' <summary>
        ''' Appends node to nodes through a late-bound Add call.
        ''' </summary>
        Public Shared Sub AddNode(nodes As Object, node As Object)
            nodes.Add(node)
        End Sub
    End Class
End Namespace
