Namespace Global.App
    Public NotInheritable Class SingletonHolder0682
        Public Shared Function GetNodeText(node As Object) As String
            Return node.InnerText
        End Function
    End Class
End Namespace
