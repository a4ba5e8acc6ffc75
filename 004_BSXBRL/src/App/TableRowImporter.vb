Namespace Global.App
    ''' <summary>
    ''' Copies the row into the table and keeps its values and row state.
    ''' </summary>
    Public NotInheritable Class TableRowImporter
        Public Shared Sub ImportRow(table As DataTable, row As DataRow)
            table.ImportRow(row)
        End Sub
    End Class
End Namespace
