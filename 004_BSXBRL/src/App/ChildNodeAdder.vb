Namespace Global.App
    Public NotInheritable Class ChildNodeAdder
        ''' <summary>
        ''' Passes through whatever the nodes collection's Add returns.
        ''' </summary>
        Public Shared Function AddNode(nodes, item)
            Return nodes.Add(item)
        End Function
    End Class
End Namespace
