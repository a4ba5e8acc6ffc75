Namespace Global.App
    Public NotInheritable Class CellDataReader
        ''' <summary>
        ''' Reads the cell's Data property, not Value, through late binding.
        ''' </summary>
        Public Shared Function ReadContent(cell As Object) As Object
            Return cell.Data
        End Function
    End Class
End Namespace
