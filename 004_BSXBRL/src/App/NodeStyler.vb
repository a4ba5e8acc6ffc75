Namespace Global.App
    Public NotInheritable Class NodeStyler
        Public Shared Sub ApplyStyle(node, value)
            node.Tag = value
        End Sub
    End Class
End Namespace
