Namespace Global.App
    Public NotInheritable Class TreeNodeExpander
        ''' <summary>
        ''' All five members are identical: True calls Expand and False calls Collapse, and because
        ''' node is late-bound, any object with those two methods works.
        ''' </summary>
        Public Shared Sub SetState(node As Object, expanded As Boolean)
            ' The current state is not checked, so the call is made even when the node is already
            ' in that state.
            If expanded Then node.Expand() Else node.Collapse()
        End Sub
        Public Shared Sub SetNodeState(node As Object, expanded As Boolean)
            If expanded Then node.Expand() Else node.Collapse()
        End Sub
        Public Shared Sub SetExpanded(node As Object, expanded As Boolean)
            If expanded Then node.Expand() Else node.Collapse()
        End Sub
        Public Shared Sub ApplyState(node As Object, expanded As Boolean)
            If expanded Then node.Expand() Else node.Collapse()
        End Sub
        Public Shared Sub SetNodeFlag(node As Object, expanded As Boolean)
            If expanded Then node.Expand() Else node.Collapse()
        End Sub
    End Class
End Namespace
