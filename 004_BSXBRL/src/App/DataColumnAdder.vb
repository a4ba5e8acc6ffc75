Namespace Global.App
    Public NotInheritable Class DataColumnAdder
        Public Shared Sub AddColumn(columns As DataColumnCollection, column As DataColumn)
            ' Throws DuplicateNameException when the collection already holds a column of that
            ' name.
            columns.Add(column)
        End Sub
    End Class
End Namespace
