Imports unvell.ReoGrid

''' <summary>
''' The cell tests validate_cell and the label pass hand to Where. A data cell's Tag holds its two
''' heading nodes (row heading first, see AddIntialValues); a cell is "in the same line" as the
''' edited one when it shares the edited cell's second heading.
''' </summary>
Partial Public Class frm_reo2
    Private Shared Function RowNode(ByVal n As Cell) As ElementNode
        Return CType(CType(n.Tag, ArrayList)(0), List(Of ElementNode))(0)
    End Function

    Private Shared Function SameLine(ByVal n As Cell, ByVal srcCell As Cell) As Boolean
        Return CType(CType(n.Tag, ArrayList)(0), List(Of ElementNode))(1) Is CType(CType(srcCell.Tag, ArrayList)(0), List(Of ElementNode))(1)
    End Function

    ''' <summary>The total cell: its element is the rule's validation element, in the edited cell's line.</summary>
    Private Function IsValidationTarget(ByVal n As Cell, ByVal matchingRows() As DataRow, ByVal srcCell As Cell) As Boolean
        Return RowNode(n).LabelName = SessionState.ToStr(matchingRows(0).Item("VALIDATION_ELEMENT_ID")) AndAlso SameLine(n, srcCell)
    End Function

    ''' <summary>A member cell of the rule: its element is the rule row's element, in the edited cell's line.</summary>
    Private Function IsFormulaSource(ByVal n As Cell, ByVal formulaRow As DataRow, ByVal matchingRows() As DataRow, ByVal srcCell As Cell) As Boolean
        Return RowNode(n).LabelName = SessionState.ToStr(formulaRow.Item("ELEMENT_ID")) AndAlso SameLine(n, srcCell)
    End Function

    ''' <summary>A cell whose row element is the label row's element.</summary>
    Private Function IsLabelCell(ByVal n As Cell, ByVal labelRow As DataRow) As Boolean
        Return RowNode(n).LabelName = SessionState.ToStr(labelRow.Item("ELEMENT_LABEL"))
    End Function
End Class
