Namespace Global.App
    Public NotInheritable Class ParagraphCounter
        Public Shared Function Count(items) As Integer
            ' Returns the late-bound Count of items.
            Return items.Count
        End Function
    End Class
End Namespace
