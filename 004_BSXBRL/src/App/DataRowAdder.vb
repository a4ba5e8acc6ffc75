Namespace Global.App
    Public NotInheritable Class DataRowAdder
        Public Shared Sub AddRow(rows As DataRowCollection, row As DataRow)
            ' The row should come from NewRow on this same table, for example via
            ' DataRowFactory.NewRow. A row belonging to another table throws.
            rows.Add(row)
        End Sub
        Public Shared Sub Add(rows As DataRowCollection, row As DataRow)
            ' Same as AddRow.
            rows.Add(row)
        End Sub
    End Class
End Namespace
