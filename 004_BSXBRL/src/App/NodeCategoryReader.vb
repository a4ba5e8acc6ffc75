Namespace Global.App
    Public NotInheritable Class NodeCategoryReader
        ''' <summary>
        ''' Returns the node's InnerText, converted to String on return.
        ''' </summary>
        Public Shared Function GetCategory(node) As String
            Return node.InnerText
        End Function
    End Class
End Namespace
