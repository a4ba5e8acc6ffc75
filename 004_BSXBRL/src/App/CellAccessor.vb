Namespace Global.App
    ''' <summary>
    ''' Late-bound reads of a cell's Value or Style.
    ''' </summary>
    Public NotInheritable Class CellAccessor
        ''' <summary>
        ''' Returns the cell's Value, as do GetValue, GetItem, GetCellObject and GetColumnValue;
        ''' only the names differ.
        ''' </summary>
        Public Shared Function GetTarget(cell)
            Return cell.Value
        End Function
        ''' <summary>
        ''' Returns the cell's Style object rather than its Value.
        ''' </summary>
        Public Shared Function GetStyle(cell)
            Return cell.Style
        End Function
        Public Shared Function GetValue(cell)
            Return cell.Value
        End Function
        Public Shared Function GetItem(cell)
            Return cell.Value
        End Function
        Public Shared Function GetCellObject(cell)
            Return cell.Value
        End Function
        Public Shared Function GetColumnValue(cell)
            Return cell.Value
        End Function
    End Class
End Namespace
