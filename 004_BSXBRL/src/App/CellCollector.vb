Namespace Global.App
    Public NotInheritable Class CellCollector
        Public Shared Function GetCells(range)
            Return range.Cells
        End Function
        Public Shared Function Collect(range)
            Return range.Cells
        End Function
        Public Shared Function ToCells(range)
            Return range.Cells
        End Function
        Public Shared Function ylt(range)
            Return range.Cells
        End Function
    End Class
End Namespace
