Namespace Global.App
    Public NotInheritable Class ColumnArrayAdder
        Public Shared Sub AddRange(columns, items)
            ' Hands items to the collection's AddRange, which appends them in order.
            columns.AddRange(items)
        End Sub
    End Class
End Namespace
