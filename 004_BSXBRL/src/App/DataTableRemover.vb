Namespace Global.App
    Public NotInheritable Class DataTableRemover
        Public Shared Sub Remove(tables, name)
            ' A DataTableCollection throws ArgumentException when no table has that name.
            tables.Remove(name)
        End Sub
        Public Shared Sub RemoveTable(tables, name)
            ' Same as Remove.
            tables.Remove(name)
        End Sub
    End Class
End Namespace
