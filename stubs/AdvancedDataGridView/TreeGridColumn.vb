' Stand-in for AdvancedDataGridView.TreeGridColumn and TreeGridCell (third-party tree grid, not served here): the
' text column that draws a node's indent, its +/- box and image, and expands or collapses the node on a click there.
Namespace AdvancedDataGridView

    Public Class TreeGridColumn
        Inherits DataGridViewTextBoxColumn

        ''' <summary>Drawn for nodes that have no image of their own.</summary>
        Public Property DefaultNodeImage As Image

        Public Sub New()
            CellTemplate = New TreeGridCell()
        End Sub
    End Class

    Public Class TreeGridCell
        Inherits DataGridViewTextBoxCell

        Private Const IndentWidth As Integer = 16

        Private ReadOnly Property Node As TreeGridNode
            Get
                Return TryCast(OwningRow, TreeGridNode)
            End Get
        End Property

        Private Function GlyphLeft() As Integer
            Dim n As TreeGridNode = Node
            If n Is Nothing Then Return 0
            Return (n.Level - 1) * IndentWidth
        End Function

        Private Function ImageFor(ByVal n As TreeGridNode) As Image
            Dim grid As TreeGridView = TryCast(DataGridView, TreeGridView)
            If grid IsNot Nothing AndAlso Not grid.ShowNodeImage Then Return Nothing
            If n.Image IsNot Nothing Then Return n.Image
            If grid IsNot Nothing AndAlso grid.ImageList IsNot Nothing AndAlso n.ImageIndex >= 0 AndAlso n.ImageIndex < grid.ImageList.Images.Count Then
                Return grid.ImageList.Images(n.ImageIndex)
            End If
            Dim column As TreeGridColumn = TryCast(OwningColumn, TreeGridColumn)
            Return If(column Is Nothing, Nothing, column.DefaultNodeImage)
        End Function

        ''' <summary>
        ''' Lines linking a node to its parent and siblings are never drawn here, whatever the
        ''' grid's ShowLines says. The library's cell draws them when ShowLines is set, so any
        ''' layout that counts on them will look different with this stub.
        ''' </summary>
        Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer, ByVal cellState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)
            Dim n As TreeGridNode = Node
            If n Is Nothing Then
                MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)
                Return
            End If
            Dim img As Image = ImageFor(n)
            Dim textLeft As Integer = GlyphLeft() + IndentWidth + If(img Is Nothing, 0, img.Width + 2)
            Dim style As New DataGridViewCellStyle(cellStyle)
            style.Padding = New Padding(cellStyle.Padding.Left + textLeft, cellStyle.Padding.Top, cellStyle.Padding.Right, cellStyle.Padding.Bottom)
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, cellState, value, formattedValue, errorText, style, advancedBorderStyle, paintParts)
            Dim x As Integer = cellBounds.Left + GlyphLeft()
            Dim midY As Integer = cellBounds.Top + cellBounds.Height \ 2
            If n.HasChildren Then
                Dim box As New Rectangle(x + 3, midY - 4, 8, 8)
                graphics.FillRectangle(Brushes.White, box)
                graphics.DrawRectangle(Pens.Gray, box)
                graphics.DrawLine(Pens.Black, box.Left + 2, midY, box.Right - 2, midY)
                If Not n.Expanded Then graphics.DrawLine(Pens.Black, box.Left + 4, box.Top + 2, box.Left + 4, box.Bottom - 2)
            End If
            If img IsNot Nothing Then graphics.DrawImage(img, x + IndentWidth, midY - img.Height \ 2)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As DataGridViewCellMouseEventArgs)
            Dim n As TreeGridNode = Node
            If n IsNot Nothing AndAlso e.X >= GlyphLeft() AndAlso e.X < GlyphLeft() + IndentWidth Then
                If n.Expanded Then n.Collapse() Else n.Expand()
                Return
            End If
            MyBase.OnMouseDown(e)
        End Sub
    End Class

End Namespace
