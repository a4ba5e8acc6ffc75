Namespace Global.App
    Public NotInheritable Class CellValueReader
        ''' <summary>
        ''' Reads Value from the cell through late binding.
        ''' </summary>
        Public Shared Function GetCellValue(cell)
            Return cell.Value
        End Function
    End Class
End Namespace
