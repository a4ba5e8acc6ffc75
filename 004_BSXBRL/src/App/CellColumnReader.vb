Namespace Global.App
    Public NotInheritable Class CellColumnReader
        ''' <summary>
        ''' Reads ColumnIndex, not Column, and converts the result to Integer.
        ''' </summary>
        Public Shared Function ColumnIndexOf(cell As Object) As Integer
            Return cell.ColumnIndex
        End Function
    End Class
End Namespace
