Namespace Global.App
    Public NotInheritable Class SingletonHolder2853
        Public Shared Function GetLabel(node As Object) As String
            Return node.Text
        End Function
    End Class
End Namespace
