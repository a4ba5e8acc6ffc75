Namespace Global.App
    Public NotInheritable Class ParagraphCounter
        Public Shared Function ymr(items) As Integer
            Return items.Count
        End Function
        Public Shared Function Count(items) As Integer
            Return items.Count
        End Function
    End Class
End Namespace
