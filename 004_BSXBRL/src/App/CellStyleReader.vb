Namespace Global.App
    Public NotInheritable Class CellStyleReader
        ''' <summary>
        ''' Both methods return the cell's Style unchanged; GetCellStyle is the same read.
        ''' </summary>
        Public Shared Function GetStyle(cell As Object) As Object
            Return cell.Style
        End Function
        Public Shared Function GetCellStyle(cell As Object) As Object
            Return cell.Style
        End Function
    End Class
End Namespace
