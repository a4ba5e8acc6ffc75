Namespace Global.App
    Public NotInheritable Class TreeNodeTextSetter
        Public Shared Sub SetText(node, text)
            ' Assigns Text late-bound on whatever node object is passed.
            node.Text = text
        End Sub
    End Class
End Namespace
