Namespace Global.App
    Public NotInheritable Class CellRowReader
        ''' <summary>
        ''' Reads RowIndex, converted to Integer on return.
        ''' </summary>
        Public Shared Function RowIndexOf(cell As Object) As Integer
            Return cell.RowIndex
        End Function
    End Class
End Namespace
