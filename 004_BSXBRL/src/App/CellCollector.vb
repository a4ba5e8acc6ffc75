Namespace Global.App
    ''' <summary>The cells of a ReoGrid range (or of a whole sheet), typed so LINQ can query them.</summary>
    Public NotInheritable Class CellCollector
        Public Shared Function GetCells(range As Object) As IEnumerable(Of unvell.ReoGrid.Cell)
            Return CType(range.Cells, IEnumerable(Of unvell.ReoGrid.Cell))
        End Function
        Public Shared Function Collect(range As Object) As IEnumerable(Of unvell.ReoGrid.Cell)
            Return GetCells(range)
        End Function
        Public Shared Function ToCells(range As Object) As IEnumerable(Of unvell.ReoGrid.Cell)
            Return GetCells(range)
        End Function
    End Class
End Namespace
