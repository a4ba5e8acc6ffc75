Namespace Global.App
    Public NotInheritable Class RowAdder
        Public Shared Function AddRow(rows, values) As DataRow
            ' Add builds a row from values, and the result is converted to DataRow.
            Return rows.Add(values)
        End Function
    End Class
End Namespace
