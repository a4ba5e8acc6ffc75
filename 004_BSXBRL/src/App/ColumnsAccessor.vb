Namespace Global.App
    Public NotInheritable Class ColumnsAccessor
        ''' <summary>
        ''' Returns grid.Columns as Object through late binding; GetItems returns the same member.
        ''' </summary>
        Public Shared Function GetColumns(grid)
            Return grid.Columns
        End Function
        Public Shared Function GetItems(grid)
            Return grid.Columns
        End Function
    End Class
End Namespace
