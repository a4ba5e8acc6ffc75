Namespace Global.App
    Public NotInheritable Class RowCellsAccessor
        Public Shared Function GetCells(row)
            ' Returns the row's Cells collection as Object.
            Return row.Cells
        End Function
    End Class
End Namespace
