Namespace Global.App
    Public NotInheritable Class InstanceHolder001
        Public Shared Function GetCategory(node) As String
            Return node.InnerText
        End Function
    End Class
End Namespace
