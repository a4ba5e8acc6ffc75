Namespace Global.App
    Public NotInheritable Class CellIndexReader
        ''' <summary>
        ''' GetRowIndex and GetIndex both return RowIndex, converted to Integer.
        ''' </summary>
        Public Shared Function GetRowIndex(cell As Object) As Integer
            Return cell.RowIndex
        End Function
        Public Shared Function GetIndex(cell As Object) As Integer
            Return cell.RowIndex
        End Function
        ''' <summary>
        ''' Column counterpart of GetRowIndex, reading ColumnIndex.
        ''' </summary>
        Public Shared Function GetColumnIndex(cell As Object) As Integer
            Return cell.ColumnIndex
        End Function
    End Class
End Namespace
