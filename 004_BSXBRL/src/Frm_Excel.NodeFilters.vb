Imports AdvancedDataGridView

''' <summary>
''' The node tests and pass-through selectors the node-total roll-ups give to Where and Select. A
''' node's amounts are the numbers in its cells; text cells are not amounts.
''' </summary>
Partial Public Class Frm_Excel
    Private NotInheritable Class TreeNodeDelegateCache
        Public Shared ReadOnly Instance As New TreeNodeDelegateCache

        ''' <summary>The amount above which (in either sign) a node's amount is beyond the threshold.</summary>
        Public Shared Threshold As Double = 0

        Private Shared Function Amounts(ByVal node As TreeGridNode) As IEnumerable(Of Double)
            Dim list As New List(Of Double)
            For Each cell As DataGridViewCell In node.Cells
                Dim d As Double
                If cell.Value IsNot Nothing AndAlso Double.TryParse(Convert.ToString(cell.Value), d) Then list.Add(d)
            Next
            Return list
        End Function

        ''' <summary>A node with an amount of one unit or more, either sign.</summary>
        Public Function HasAnyLargeAmount(ByVal node As TreeGridNode) As Boolean
            Return Amounts(node).Any(Function(d) Math.Abs(d) >= 1)
        End Function

        Public Function HasAnyNegativeAmount(ByVal node As TreeGridNode) As Boolean
            Return Amounts(node).Any(Function(d) d < 0)
        End Function

        Public Function HasAnyAmountBeyondThreshold(ByVal node As TreeGridNode) As Boolean
            Return Amounts(node).Any(Function(d) Math.Abs(d) > Threshold)
        End Function

        ''' <summary>A node whose amounts are not all the same.</summary>
        Public Function HasAnyMismatchedAmount(ByVal node As TreeGridNode) As Boolean
            Return Amounts(node).Distinct().Count() > 1
        End Function

        Public Function SelectLargeAmountNode(ByVal node As TreeGridNode) As TreeGridNode
            Return node
        End Function

        Public Function SelectNegativeAmountNode(ByVal node As TreeGridNode) As TreeGridNode
            Return node
        End Function

        Public Function SelectThresholdNode(ByVal node As TreeGridNode) As TreeGridNode
            Return node
        End Function

        Public Function SelectMismatchedNode(ByVal node As TreeGridNode) As TreeGridNode
            Return node
        End Function
    End Class
End Class
