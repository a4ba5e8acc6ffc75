Namespace Global.App
    Public NotInheritable Class DataRowImporter
        Public Shared Sub ImportRow(rows, row)
            ' Adds a new row built from the values of the source row, matched by column position.
            ' The target's column order and types must line up.
            rows.Add(row.ItemArray)
        End Sub
        Public Shared Sub Import(rows, row)
            ' Same as ImportRow.
            rows.Add(row.ItemArray)
        End Sub
    End Class
End Namespace
