Namespace Global.App
    Public NotInheritable Class RowSelector2
        ''' <summary>
        ''' Rows that match the filter expression, with no sort given; no match gives an empty
        ''' array.
        ''' </summary>
        Public Shared Function [Select](table, filter) As DataRow()
            Return table.Select(filter)
        End Function
    End Class
End Namespace
