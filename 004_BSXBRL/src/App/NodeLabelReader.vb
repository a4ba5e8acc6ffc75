Namespace Global.App
    Public NotInheritable Class NodeLabelReader
        Public Shared Function GetLabel(node As Object) As String
            ' Late-bound read of the node's Text, converted to String.
            Return node.Text
        End Function
    End Class
End Namespace
