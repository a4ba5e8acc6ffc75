Namespace Global.App
    Public NotInheritable Class DataRowFactory
        Public Shared Function NewRow(table As DataTable) As DataRow
            ' The row has the table's columns but stays detached until it is added through
            ' DataRowAdder.
            Return table.NewRow()
        End Function
    End Class
End Namespace
