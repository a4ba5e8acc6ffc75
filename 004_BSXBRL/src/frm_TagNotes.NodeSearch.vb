' Finds nodes in tree grids either by the number held in the first element of a node's Tag or by
' the trimmed text of its first cell, and brings a chosen node into view. BuildRowLookup fills
' _nodeTable, which maps each current row's tag id to its row index. FocusNode uses that table,
' plus the Parent column of TagData's first table, to climb to an ancestor that already has a row,
' so BuildRowLookup must run before FocusNode. The four search functions recurse depth-first from
' a start node and return the first match in pre-order, or Nothing.
Partial Public Class frm_TagNotes
    Inherits System.Windows.Forms.Form

    Public WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer

    Private Sub BuildRowLookup()
        _nodeTable = New Hashtable()
        For Each dr As DataGridViewRow In CalendarTree.Rows
            Try
                ' Exceptions are swallowed, so a row whose node or tag cannot be read is skipped.
                ' A repeated id makes Hashtable.Add throw, so the first row with that id keeps the
                ' entry.
                _nodeTable.Add(Val(CalendarTree.GetNodeForRow(dr).Tag(0)), dr.Index)
            Catch ex As Exception

            End Try

        Next

    End Sub

    ''' <summary>
    ''' Searches the main form's calculation tree, starting under its first top-level node unless a
    ''' start node is given.
    ''' </summary>
    Public Function GetCalcNode(Id As Integer, Optional nde As AdvancedDataGridView.TreeGridNode = Nothing) As AdvancedDataGridView.TreeGridNode

        If nde Is Nothing Then
            nde = AppHelpers.FormRegistry.MainForm.trv_Calculation.Nodes.Item(0)
        End If

        Dim ret As AdvancedDataGridView.TreeGridNode
        Dim retnode As AdvancedDataGridView.TreeGridNode = Nothing

        For Each nod As AdvancedDataGridView.TreeGridNode In nde.Nodes


            Dim ClmId As String = nod.Cells.Item(1).Value

            ' Val reads the leading number of the tag, so a tag of "12x" matches Id 12 and a
            ' non-numeric tag matches 0.
            If Val(nod.Tag(0)) = Id Then
                ret = nod
                Return ret
            Else
                If nod.HasChildren Then
                    retnode = GetCalcNode(Id, nod)
                    If Not retnode Is Nothing Then
                        ret = retnode
                        Return ret
                    End If
                End If

            End If

        Next
        ret = Nothing
        Return ret

    End Function
    ''' <summary>
    ''' Starts under the fourth top-level node (index 3). The match is exact and case-sensitive once
    ''' both sides are trimmed.
    ''' </summary>
    Public Function GetCalcNodeByName(Nme As String, Optional nde As AdvancedDataGridView.TreeGridNode = Nothing) As AdvancedDataGridView.TreeGridNode

        If nde Is Nothing Then
            nde = AppHelpers.FormRegistry.MainForm.trv_Calculation.Nodes.Item(3)
        End If

        Dim ret As AdvancedDataGridView.TreeGridNode
        Dim retnode As AdvancedDataGridView.TreeGridNode = Nothing

        For Each nod As AdvancedDataGridView.TreeGridNode In nde.Nodes

            If (RTrim(LTrim(nod.Cells.Item(0).Value))) = RTrim(LTrim(Nme)) Then
                ret = nod
                Return ret
            Else
                If nod.HasChildren Then
                    retnode = GetCalcNodeByName(Nme, nod)
                    If Not retnode Is Nothing Then
                        ret = retnode
                        Return ret
                    End If
                End If

            End If

        Next
        ret = Nothing
        Return ret

    End Function
    Public Function GetNodeByName(Nme As String, Optional nde As AdvancedDataGridView.TreeGridNode = Nothing, Optional totalnode As Boolean = False) As AdvancedDataGridView.TreeGridNode

        If nde Is Nothing Then
            nde = CalendarTree.Nodes.Item(3)
        End If

        Dim ret As AdvancedDataGridView.TreeGridNode
        Dim retnode As AdvancedDataGridView.TreeGridNode = Nothing

        For Each nod As AdvancedDataGridView.TreeGridNode In nde.Nodes

            If (RTrim(LTrim(nod.Cells.Item(0).Value))) = RTrim(LTrim(Nme)) Then

                ' With totalnode set, a name match whose text contains "Total" or "Difference" is
                ' passed over. Its children are not searched, because recursion happens only in
                ' the non-matching branch.
                If totalnode = True And ((RTrim(LTrim(nod.Cells.Item(0).Value))).Contains("Total") _
                    Or (RTrim(LTrim(nod.Cells.Item(0).Value))).Contains("Difference")) Then

                Else
                    ret = nod
                    Return ret
                End If

            Else
                If nod.HasChildren Then
                    retnode = GetNodeByName(Nme, nod, totalnode)
                    If Not retnode Is Nothing Then
                        ret = retnode
                        Return ret
                    End If
                End If

            End If

        Next
        ret = Nothing
        Return ret

    End Function
    ''' <summary>
    ''' Same search as GetCalcNode, but over CalendarTree.
    ''' </summary>
    Public Function GetNode(Id As Integer, Optional nde As AdvancedDataGridView.TreeGridNode = Nothing) As AdvancedDataGridView.TreeGridNode

        If nde Is Nothing Then
            nde = CalendarTree.Nodes.Item(0)
        End If

        Dim ret As AdvancedDataGridView.TreeGridNode
        Dim retnode As AdvancedDataGridView.TreeGridNode = Nothing

        For Each nod As AdvancedDataGridView.TreeGridNode In nde.Nodes

            If Val(nod.Tag(0)) = Id Then
                ret = nod
                Return ret
            Else
                If nod.HasChildren Then
                    retnode = GetNode(Id, nod)
                    If Not retnode Is Nothing Then
                        ret = retnode
                        Return ret
                    End If
                End If

            End If

        Next
        ret = Nothing
        Return ret

    End Function
    Public Sub FocusNode(Id As Integer)
        Dim indx As Integer = Id

        Dim rle As New ArrayList
        Dim nchildrowid As Integer

        Do
            ' A missing key gives Nothing, and Val turns that into row 0. Id 1 is the one id
            ' accepted at row 0.
            nchildrowid = CInt(Val(_nodeTable(Val(indx))))
            ' Keeps climbing while the id has no row. For example, if id 7 has parent 4, 4 has
            ' parent 2, and 2 is at row 5, then rle becomes [7, 4] and the loop stops at row 5.
            If Not (nchildrowid = 0 And indx <> 1) Then Exit Do
            rle.Add(indx)
            indx = CInt(Val(TagData.Tables(0).Select("Id=" & indx.ToString())(0)("Parent")))
        Loop

        If rle.Count > 0 Then
            Dim isExpanded As Boolean = CalendarTree.GetNodeForRow(CalendarTree.Rows(nchildrowid)).Expand()
            ' Expands from the highest collected ancestor down to the target (4, then 7 in the
            ' example). These lookups expect _nodeTable to already hold the rows that the earlier
            ' expansions created.
            For i As Integer = rle.Count - 1 To 0 Step -1
                nchildrowid = CInt(Val(_nodeTable(Val(rle(i)))))
                Dim childExpanded As Boolean = CalendarTree.GetNodeForRow(CalendarTree.Rows(nchildrowid)).Expand()
            Next

        End If

        nchildrowid = CInt(Val(_nodeTable(Val(Id))))

        Dim nde As AdvancedDataGridView.TreeGridNode = CalendarTree.GetNodeForRow(CalendarTree.Rows(nchildrowid))

        CalendarTree.CurrentCell = nde.Cells.Item(1)

        nde.Selected = True
        _previousNode = nde
        ' Scrolls so the focused row is the first one displayed.
        CalendarTree.FirstDisplayedScrollingRowIndex = nchildrowid

    End Sub
End Class
