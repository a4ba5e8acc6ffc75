Namespace Global.App
    Public NotInheritable Class TreeNodeBinder
        Public Shared Sub SetText(node, text)
            node.Text = text
        End Sub
    End Class
End Namespace
