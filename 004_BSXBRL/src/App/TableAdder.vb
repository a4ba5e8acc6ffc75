Namespace Global.App
    ''' <summary>
    ''' Add and AddTable both add the table to the collection, and on a DataTableCollection a
    ''' duplicate name throws.
    ''' </summary>
    Public NotInheritable Class TableAdder
        Public Shared Sub Add(tables, table)
            tables.Add(table)
        End Sub
        Public Shared Sub AddTable(tables, table)
            tables.Add(table)
        End Sub
    End Class
End Namespace
