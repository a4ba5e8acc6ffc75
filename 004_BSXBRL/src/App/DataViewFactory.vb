Namespace Global.App
    Public NotInheritable Class DataViewFactory
        Public Shared Function CreateView(table As DataTable, filter As Object, sort As Object, state As DataViewRowState) As DataView
            ' The filter is a RowFilter expression and the sort is like "Name ASC". The state
            ' picks which row versions show, for example CurrentRows.
            Return New DataView(table, CStr(filter), CStr(sort), state)
        End Function
    End Class
End Namespace
