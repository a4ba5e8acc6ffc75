Namespace Global.App
    Public NotInheritable Class CellSetter
        ''' <summary>
        ''' All four methods assign the same Value property; only the name differs, so callers may
        ''' use any of them.
        ''' </summary>
        Public Shared Sub SetValue(cell, value)
            cell.Value = value
        End Sub
        Public Shared Sub SetCellValue(cell, value)
            cell.Value = value
        End Sub
        Public Shared Sub Assign(cell, value)
            cell.Value = value
        End Sub
        Public Shared Sub SetCell(cell, value)
            cell.Value = value
        End Sub
    End Class
End Namespace
