' A docked ReoGrid form whose private helpers work on the current selection and view mode.
' SumMatchingCells totals the selected cells at or below the first selected cell, weighting each
' by N1_Value of its element's Flag_N1, and writes the total into that first cell. FindCellBefore
' and FindCellAfter pick a neighbouring cell whose position depends on _viewMode.
' ResolveElementNode reads the element node stored in a cell's data member. These helpers read the
' shared fields _reportCode, _selectedRange and _viewMode instead of taking them as arguments, so
' those fields must be set before the helpers are called.
Imports BSXBRL
Imports BalanceSheetXbrl
Imports System.Windows.Forms
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Graphics
Imports System.Data.OleDb
Imports System.Collections.Generic
Imports System.Security.Cryptography
Imports System.Security.Permissions
Imports System.Runtime.Remoting
Imports WeifenLuo.WinFormsUI.Docking


Namespace Global.BalanceSheetXbrl
Partial Public Class ReoGridForm
    Inherits DockContent

    Private _reportCode As String
    ''' <summary>
    ''' Values 0, 1 and 2 choose the neighbour lookups; for any other value both finders return
    ''' Nothing.
    ''' </summary>
    Private _viewMode As Integer
    Private _selectedRange As ReferenceRange
    Friend WithEvents ReoGridControl1 As ReoGridControl


    Private Sub SumMatchingCells(ByVal currentcell As Cell)
        Dim mSaveWhenNodata As Boolean
        ' The flag that allows writing a zero total when no cell has data comes from a different
        ' source for business reports than for other project types.
        If getMForm(_reportCode, "projectType") = p_ProjectType.BusinessReport Then
            mSaveWhenNodata = gLicencia.SaveWhenNoData
        Else
            mSaveWhenNodata = CreateDisclosureRequirementFormWindow.SaveWhenNoData
        End If
        Dim mThisItemId As String
        Dim mAdjustItemId As String
        mThisItemId = cDetail.GetElementNodeFromCell((getArrayListfromDatamember(currentcell))(4), 0).FullPath
        mAdjustItemId = cDetail.GetElementNodeFromCell((getArrayListfromDatamember(currentcell))(6), 0).FullPath
        Dim newForm As TextPairScope
        ' Only items that belong to ItemAdjustment are totalled; for any other item nothing is
        ' written.
        If elementControl.IsMember(mThisItemId, ItemAdjustment) Then
            newForm = New TextPairScope With {
                     .SecondText = getPosfromMemberV(mThisItemId, 4),
                     .FirstText = cDetail.GetElementNodeFromCell((getArrayListfromDatamember(currentcell))(10), 0).FullPath
                }
            Dim mCollection As List(Of Cell) = (From p As Cell In _selectedRange
                                                Select p).ToList
            ' An empty selection leaves the grid unchanged.
            If mCollection.Count > 0 Then
                Dim beginCell As Cell = mCollection(0)
                mCollection = (From p1 As Cell In _selectedRange
                               Select p1).ToList
                Dim mSum_PreAdjust As Decimal = 0
                Dim Zero_Exists As Boolean = False
                For Each item1 In mCollection
                    If CStr(CType(item1, Cell).Data) <> "" Then
                        ' Rows above the first cell are skipped, and the first cell counts itself.
                        ' For example, if N1_Value gives 1 and -1 for two cells holding 100 and
                        ' 50, the total is 50.
                        If beginCell.Row <= CType(item1, Cell).Row Then
                            ' Despite its name, this flag records that at least one non-empty cell
                            ' was found.
                            Zero_Exists = True
                            mSum_PreAdjust = mSum_PreAdjust + (CNumber(CStr(CType(item1, Cell).Data)) * N1_Value(cDetail.GetElementNodeFromCell((getArrayListfromDatamember(item1))(4), 0).Flag_N1))
                        End If
                    End If
                Next
                ' The sum is written when a non-empty cell was found or SaveWhenNoData is
                ' set; otherwise the first cell is cleared.
                If Zero_Exists Or mSaveWhenNodata Then
                    writeReoValue(beginCell, SaveValue(mSum_PreAdjust))
                Else
                    writeReoValue(beginCell, "")
                End If
            End If
        End If

    End Sub
    Private Function FindCellBefore(ByVal currentcell As Cell) As Cell
        Dim newCell As Cell
        If _viewMode = 1 Then
            ' Mode 1 takes column 1 in the row given by GetStartCell, while mode 0 takes the row
            ' above the selection start.
            newCell = ReoGridControl1.CurrentWorksheet.Cells(GetStartCell(currentcell), 1)
        ElseIf _viewMode = 0 Then
            newCell = ReoGridControl1.CurrentWorksheet.Cells(_selectedRange.StartPos.Row() - 1, getTotalDate(currentcell))
        Else
            newCell = Nothing
        End If
        Return newCell
    End Function

    Private Function FindCellAfter(ByVal currentcell As Cell) As Cell
        Dim newCell As Cell
        If _viewMode = 2 Then
            ' This mirrors FindCellBefore with the modes swapped: mode 2 uses the row above the
            ' selection, and mode 0 uses GetStartCell.
            newCell = ReoGridControl1.CurrentWorksheet.Cells(_selectedRange.StartPos.Row() - 1, getTotalDate(currentcell))
        ElseIf _viewMode = 0 Then
            newCell = ReoGridControl1.CurrentWorksheet.Cells(GetStartCell(currentcell), 1)
        Else
            newCell = Nothing
        End If
        Return newCell
    End Function

    Private Function ResolveElementNode(ByVal currentcell As Cell) As ElementNode
        Try
            If _viewMode = 1 Then
                ' In mode 1 the node is read from row 26 of the column given by getTotalDate, not
                ' from the cell itself.
                Return CType(getArrayListfromDatamember(ReoGridControl1.CurrentWorksheet.Cells(26, getTotalDate(currentcell)))(0)(0), ElementNode)
            Else
                Return CType(getArrayListfromDatamember(currentcell)(0)(0), ElementNode)
            End If
        Catch ex As Exception
            Dim aa As ElementNode = New ElementNode
            Return aa
        End Try
    End Function
End Class
End Namespace
