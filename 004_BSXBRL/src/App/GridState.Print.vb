Imports AdvancedDataGridView

Namespace Global.App
Partial Module GridState
    ''' <summary>
    ''' Prints the grid's rows (a line per node, its cells side by side, children indented) through
    ''' the print preview. The data set holds the rows the grid was filled from.
    ''' </summary>
    Public Sub PrintGrid(ByVal data As DataSet, ByVal grid As TreeGridView)
        ' Stores the grid in shared module state. The data set parameter is not read anywhere in
        ' this method.
        treeGrid = grid
        Dim lines As New List(Of String)
        ' Top-level nodes start at depth zero. There is no Expanded check, so children of
        ' collapsed nodes are printed too.
        For Each n As TreeGridNode In grid.Nodes
            AddPrintLines(n, 0, lines)
        Next
        ' rowIndex is shared across calls to the page handler, so it is reset before the preview
        ' starts drawing pages.
        rowIndex = 0
        Using doc As New Drawing.Printing.PrintDocument(), preview As New PrintPreviewDialog()
            AddHandler doc.PrintPage,
                Sub(sender, e)
                    Dim y As Single = e.MarginBounds.Top
                    Using f As New Font("Arial", 9)
                        ' A line is drawn only if it ends inside the bottom margin.
                        While rowIndex < lines.Count AndAlso y + f.Height <= e.MarginBounds.Bottom
                            e.Graphics.DrawString(lines(rowIndex), f, Brushes.Black, e.MarginBounds.Left, y)
                            y += f.Height : rowIndex += 1
                        End While
                    End Using
                    ' Requesting another page while lines remain makes the next call continue from
                    ' rowIndex.
                    e.HasMorePages = rowIndex < lines.Count
                End Sub
            preview.Document = doc
            preview.ShowDialog()
        End Using
    End Sub

    Private Sub AddPrintLines(ByVal node As TreeGridNode, ByVal depth As Integer, ByVal lines As List(Of String))
        Dim cells As New List(Of String)
        For Each c As DataGridViewCell In node.Cells
            ' Nothing becomes an empty string so that every cell still gets a tab-separated slot.
            cells.Add(If(c.Value Is Nothing, "", CStr(c.Value)))
        Next
        ' Indents four spaces per depth level. For example, a depth-2 node with cells A and 5
        ' becomes eight spaces, then A, a tab, and 5.
        lines.Add(New String(" "c, depth * 4) & String.Join(vbTab, cells))
        For Each child As TreeGridNode In node.Nodes
            AddPrintLines(child, depth + 1, lines)
        Next
    End Sub
End Module
End Namespace
