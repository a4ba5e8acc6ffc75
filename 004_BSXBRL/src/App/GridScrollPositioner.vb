Namespace Global.App
    ''' <summary>
    ''' SetIndex and SetScrollRow do exactly what SetFirstDisplayedRow does; only
    ''' SetFirstDisplayedColumn scrolls horizontally.
    ''' </summary>
    Public NotInheritable Class GridScrollPositioner
        Public Shared Sub SetFirstDisplayedRow(grid As Object, index As Object)
            ' On a DataGridView the index must name a visible, non-frozen row; otherwise setting
            ' it throws.
            grid.FirstDisplayedScrollingRowIndex = index
        End Sub
        Public Shared Sub SetFirstDisplayedColumn(grid As Object, index As Object)
            ' The same rule applies to columns: hidden or frozen columns cannot become the first
            ' one displayed.
            grid.FirstDisplayedScrollingColumnIndex = index
        End Sub
        Public Shared Sub SetIndex(grid As Object, index As Object)
            grid.FirstDisplayedScrollingRowIndex = index
        End Sub
        Public Shared Sub SetScrollRow(grid As Object, index As Object)
            grid.FirstDisplayedScrollingRowIndex = index
        End Sub
    End Class
End Namespace
