' Recalculates and re-records the tagged statement items shown in a tree grid after a user edits a
' node's details or footnote. Each handler works on CalendarTree.CurrentNode, whose Tag array
' holds a numeric id at index 0 and DataTables at indexes 1 and 2, filled from CurDataTable and
' PrevDataTable respectively. EditNodeDetails opens a details dialog, copies the tables left in
' the shared fields into the node, refills its cells, then either rebuilds the parent's rows or
' writes the node's amounts and may recompute a BL-coded node as CB plus Total. Changes are logged
' into the shared TagTable, Prevdt, DtDel and PrevDtDel tables. Each path ends by saving the
' selected node, refreshing the status label for two WebCombo1 choices and highlighting
' sub-schedule or linked nodes.
Imports BSXBRL
Imports System.Data.SqlClient
Imports BalanceSheetXbrl.ReportGeneration
Imports BalanceSheetXbrl.LinkbaseGenerator
Imports BalanceSheetXbrl.UserFunctions
Imports unvell.ReoGrid.DataFormat
Imports App

Namespace Global.BalanceSheetXbrl
Partial Public Class frm_TagNotes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Tables(0) is filtered on the gfsdefutf8name column for the codes 'BL' and 'CB', and its
    ''' gfsdefunicolumnid column supplies the ids used to find the matching tree nodes.
    ''' </summary>
    Public TagData As DataSet
    ''' <summary>
    ''' DtDel and PrevDtDel receive (id, "") rows marking a node id, while TagTable and Prevdt
    ''' receive full value rows. PrevDataTable and CurDataTable only carry tables from the details
    ''' dialog back to EditNodeDetails, which clears them after copying.
    ''' </summary>
    Public TagTable As DataTable, Prevdt As DataTable, PrevDataTable As DataTable, CurDataTable As DataTable, DtDel As DataTable, PrevDtDel As DataTable
    ''' <summary>
    ''' Read once the footnote dialog closes; a non-empty value gives the node the modified font,
    ''' and an empty one restores the regular font.
    ''' </summary>
    Public footnte As String
    ''' <summary>
    ''' EditNodeDetails sets this to False before showing the dialog, so only code run while the
    ''' dialog is open can make the edit take effect.
    ''' </summary>
    Public NeedsUpdate As Boolean
    Friend WithEvents CalendarTree As AdvancedDataGridView.TreeGridView
    Public WithEvents WebCombo1 As WebControl.WebCombo
    Friend WithEvents lbl_Message As System.Windows.Forms.Label

    ''' <summary>
    ''' Reloads the tag note tables, resets the node's font and saves the selection before updating
    ''' the status label.
    ''' </summary>
    Private Sub RefreshNodeMessage(e As AdvancedDataGridView.TreeGridNode)
        RefreshTagNoteTables()
        SetRegularFont(e)
        saveSelectedNode()
        ' The label shows the ASSETS value minus the LIABILITIES AND EQUITY value, taken from
        ' columns 1 and 2. For example, 1500 and 1200 in column 1 give "Difference = 300". Val
        ' reads only a leading number, so "1,500" counts as 1 and blank text counts as 0.
        If WebCombo1.SelectedText = "Facts Missing Units" Then
            Try
                Dim NodeBS As AdvancedDataGridView.TreeGridNode = GetNodeByName("BALANCE SHEET IDENTIFICATION", Nothing, False)
                Dim NodeAssets = GetNodeByName("ASSETS", NodeBS, False)
                Dim NodeLia = GetNodeByName("LIABILITIES AND EQUITY", NodeBS, False)
                lbl_Message.Text = "Difference = " & CStr(Val(NodeAssets.Cells(1).Value) - Val(NodeLia.Cells(1).Value)) & " " & "/" & "Ratio " & CStr(Val(NodeAssets.Cells(2).Value) - Val(NodeLia.Cells(2).Value))
            Catch ex As Exception
                ' Any exception while finding or reading the nodes clears the label and shows the
                ' message.
                lbl_Message.Text = ""
                Dim dr As DialogResult = MessageBox.Show("Balance Sheet tag not found.")
            End Try

        ElseIf WebCombo1.SelectedText = "Weighted Average Shares" Then

            Try
                ' In this case the label shows the column 1 and 2 values of INCOME STATEMENT LISTS
                ' unchanged rather than a difference.
                Dim NodeST_INCOME = GetNodeByName("INCOME STATEMENT IDENTIFICATION", Nothing, False)
                Dim NodeIS = GetNodeByName("INCOME STATEMENT LISTS", NodeST_INCOME, False)
                lbl_Message.Text = "Difference = " & CStr(Val(NodeIS.Cells(1).Value)) & " " & "/" & "Ratio " & CStr(Val(NodeIS.Cells(2).Value))
            Catch ex As Exception
                lbl_Message.Text = ""
                Dim dr As DialogResult = MessageBox.Show("Income statement tag not found.")
            End Try
        End If
        ' Highlighting uses the numeric id in Tag(0). The Boolean result is not used.
        If (IsSubScheduleNode(CalendarTree.CurrentNode) = True Or IsLinkedNode(CalendarTree.CurrentNode) = True) Then
            Dim ffdf As Boolean = ApplyNodeHighlight(CInt(Val(CalendarTree.CurrentNode.Tag(0))))
        End If
    End Sub

    ''' <summary>
    ''' Takes the event-handler signature so it can be wired to a menu or button, and acts on the
    ''' current node only.
    ''' </summary>
    Private Sub ProcessCurrentNode(sender As Object, e As EventArgs)
        AddTagRows(CalendarTree.CurrentNode)
    End Sub

    Private Sub RefreshCurrentNode2(sender As Object, e As EventArgs)
        RefreshNodeMessage(CalendarTree.CurrentNode)
    End Sub

    ''' <summary>
    ''' The node must carry the id at Tag(0) and the current and previous tables at Tag(1) and
    ''' Tag(2); a missing Tag or Parent raises an exception that the outer Catch reports.
    ''' </summary>
    Private Sub EditNodeDetails(sender As Object, e As EventArgs)
        Dim searchNodeCB As AdvancedDataGridView.TreeGridNode
        Dim ffrm As Frm_ShowDetails
        Try
            NeedsUpdate = False
            ffrm = New Frm_ShowDetails
            ffrm.SendOption(CalendarTree.CurrentNode.Tag(1), CalendarTree.CurrentNode.Tag(2), CInt(Val(CalendarTree.CurrentNode.Tag(0))))
            Dim dlr As DialogResult = ffrm.ShowDialog
            If NeedsUpdate = False Then
                Exit Sub
            End If

            ' Copy gives the node its own tables. The fields are then set to Nothing so a later
            ' edit cannot reapply stale data.
            If Not PrevDataTable Is Nothing Then
                CalendarTree.CurrentNode.Tag(2) = PrevDataTable.Copy()
            End If
            If Not CurDataTable Is Nothing Then
                CalendarTree.CurrentNode.Tag(1) = CurDataTable.Copy()
            End If
            PrevDataTable = Nothing
            CurDataTable = Nothing

            ' Cells are refilled from the new tag tables before the type checks below read column
            ' 3.
            FillNodeCells(CInt(Val(CalendarTree.CurrentNode.Tag(0))), CalendarTree.CurrentNode)

            ' Column 3 holds the tag type. If the resolved target is TAGTYPE_A, a linked node with
            ' an empty type, or a node whose parent has one of the listed types, the parent's rows
            ' are rebuilt from the parent id. Otherwise the node's own amounts are written.
            If UCase(AddApostrophe(CStr(ResolveTargetNode(CalendarTree.CurrentNode).Cells(3).Value))) = UCase("TAGTYPE_A") Or
                        IsLinkedNode(CalendarTree.CurrentNode) And AddApostrophe(UCase(CStr(ResolveTargetNode(CalendarTree.CurrentNode).Cells(3).Value))) = "" Or
                        AddApostrophe(UCase(CStr(CalendarTree.CurrentNode.Parent.Cells(3).Value))) = UCase("TAGTYPE_B") Or
                        AddApostrophe(UCase(CStr(CalendarTree.CurrentNode.Parent.Cells(3).Value))) = UCase("TAGTYPE_C") Or
                        AddApostrophe(UCase(CStr(CalendarTree.CurrentNode.Parent.Cells(3).Value))) = UCase("TAGTYPE_D") Or
                        AddApostrophe(UCase(CStr(CalendarTree.CurrentNode.Parent.Cells(3).Value))) = UCase("TAGTYPE_E") Or
                        AddApostrophe(UCase(CStr(CalendarTree.CurrentNode.Parent.Cells(3).Value))) = UCase("TAGTYPE_F") Or
                        AddApostrophe(UCase(CStr(CalendarTree.CurrentNode.Parent.Cells(3).Value))) = UCase("TAGTYPE_G") Or
                        AddApostrophe(UCase(CStr(CalendarTree.CurrentNode.Parent.Cells(3).Value))) = UCase("TAGTYPE_B") Or
                        AddApostrophe(UCase(CStr(CalendarTree.CurrentNode.Parent.Cells(3).Value))) = UCase("TAGTYPE_H") Or
                        AddApostrophe(UCase(CStr(CalendarTree.CurrentNode.Parent.Cells(3).Value))) = UCase("TAGTYPE_I") Then
                AppendNodeRows(CInt(Val(CalendarTree.CurrentNode.Parent.Tag(0))))
            Else
                WriteNodeAmounts(CInt(Val(CalendarTree.CurrentNode.Tag(0))), CalendarTree.CurrentNode)
                ' For TAGTYPE_J and TAGTYPE_K targets, the first BL-coded node found under the
                ' target is recomputed from the first CB-coded node and the node named "Total".
                ' For example, CB 200 and Total 50 give BL 250 in each value column.
                If UCase(AddApostrophe(CStr(ResolveTargetNode(CalendarTree.CurrentNode).Cells(3).Value))) = UCase("TAGTYPE_J") Or
                        UCase(AddApostrophe(CStr(ResolveTargetNode(CalendarTree.CurrentNode).Cells(3).Value))) = UCase("TAGTYPE_K") Then
                    Dim arrDr() As DataRow = TagData.Tables(0).Select("" & gfsdefutf8name & "='BL'")
                    Dim i As Integer
                    For i = 0 To arrDr.Length - 1
                        Dim drCurrent As DataRow = arrDr(i)
                        Dim searchNodeBL As AdvancedDataGridView.TreeGridNode = GetNode(CInt(Val(drCurrent.Item("" & gfsdefunicolumnid & ""))), ResolveTargetNode(CalendarTree.CurrentNode))
                        If Not searchNodeBL Is Nothing Then

                            Dim j As Integer
                            Dim arrDr12() As DataRow = TagData.Tables(0).Select("" & gfsdefutf8name & "='CB'")

                            For j = 0 To arrDr12.Length - 1
                                Dim drCurrent12 As DataRow = arrDr12(j)
                                searchNodeCB = GetNode(CInt(Val(drCurrent12.Item("" & gfsdefunicolumnid & ""))), ResolveTargetNode(CalendarTree.CurrentNode))
                                If Not searchNodeCB Is Nothing Then
                                    Exit For
                                End If
                            Next j
                            Dim searchNodeTotal As AdvancedDataGridView.TreeGridNode = GetNodeByName("Total", ResolveTargetNode(CalendarTree.CurrentNode), True)
                            ' If either source node is missing, the loop ends without changing the
                            ' BL node.
                            If searchNodeCB Is Nothing OrElse searchNodeTotal Is Nothing Then
                                Exit For
                            End If
                            searchNodeBL.Cells(1).Value = CDbl(AddApostrophe(DelApostrophe(searchNodeCB.Cells(1).Value))) + CDbl(AddApostrophe(DelApostrophe(searchNodeTotal.Cells(1).Value)))
                            searchNodeBL.Cells(2).Value = CDbl(AddApostrophe(DelApostrophe(searchNodeCB.Cells(2).Value))) + CDbl(AddApostrophe(DelApostrophe(searchNodeTotal.Cells(2).Value)))

                            ' Both tag tables of the BL node are emptied and given one row holding
                            ' its id and the new values. The same row goes to Prevdt and TagTable,
                            ' and the id goes to DtDel and PrevDtDel.
                            CType(searchNodeBL.Tag(1), DataTable).Rows.Clear()
                            CType(searchNodeBL.Tag(2), DataTable).Rows.Clear()
                            Dim drCur As DataRow = CType(searchNodeBL.Tag(1), DataTable).Rows.Add(0, CDbl(CStr(searchNodeBL.Tag.GetValue(0))), CDbl(DelApostrophe(searchNodeBL.Cells(1).Value)), "", AddApostrophe(DelApostrophe(searchNodeBL.Cells(2).Value)), "")
                            Dim drPrev As DataRow = CType(searchNodeBL.Tag(2), DataTable).Rows.Add(0, CDbl(CStr(searchNodeBL.Tag.GetValue(0))), CDbl(DelApostrophe(searchNodeBL.Cells(1).Value)), "", AddApostrophe(DelApostrophe(searchNodeBL.Cells(2).Value)), "")
                            Dim drPrevDel As DataRow = PrevDtDel.Rows.Add(Val(searchNodeBL.Tag(0)), "")
                            Dim drDel As DataRow = DtDel.Rows.Add(Val(searchNodeBL.Tag(0)), "")
                            Dim drPrevdt As DataRow = Prevdt.Rows.Add(0, CDbl(CStr(searchNodeBL.Tag.GetValue(0))), CDbl(DelApostrophe(searchNodeBL.Cells(1).Value)), "", AddApostrophe(DelApostrophe(searchNodeBL.Cells(2).Value)), "")
                            Dim drTag As DataRow = TagTable.Rows.Add(0, CDbl(CStr(searchNodeBL.Tag.GetValue(0))), CDbl(DelApostrophe(searchNodeBL.Cells(1).Value)), "", AddApostrophe(DelApostrophe(searchNodeBL.Cells(2).Value)), "")
                            ' Only the first BL node found is recomputed.
                            Exit For
                        End If
                    Next i
                End If

            End If
            ' Repeats the label and highlight refresh from RefreshNodeMessage, without reloading
            ' tables or resetting the font.
            saveSelectedNode()
            If WebCombo1.SelectedText = "Facts Missing Units" Then
                Try
                    Dim NodeBS As AdvancedDataGridView.TreeGridNode = GetNodeByName("BALANCE SHEET IDENTIFICATION", Nothing, False)
                    Dim NodeAssets = GetNodeByName("ASSETS", NodeBS, False)
                    Dim NodeLia = GetNodeByName("LIABILITIES AND EQUITY", NodeBS, False)
                    lbl_Message.Text = "Difference = " & CStr(Val(NodeAssets.Cells(1).Value) - Val(NodeLia.Cells(1).Value)) & " " & "/" & "Ratio " & CStr(Val(NodeAssets.Cells(2).Value) - Val(NodeLia.Cells(2).Value))
                Catch ex As Exception
                    lbl_Message.Text = ""
                    Dim dr As DialogResult = MessageBox.Show("Balance Sheet tag not found.")
                End Try

            ElseIf WebCombo1.SelectedText = "Weighted Average Shares" Then

                Try
                    Dim NodeST_INCOME = GetNodeByName("INCOME STATEMENT IDENTIFICATION", Nothing, False)
                    Dim Nodeis = GetNodeByName("INCOME STATEMENT LISTS", NodeST_INCOME, False)
                    lbl_Message.Text = "Difference = " & CStr(Val(Nodeis.Cells(1).Value)) & " " & "/" & "Ratio " & CStr(Val(Nodeis.Cells(2).Value))
                Catch ex As Exception
                    lbl_Message.Text = ""
                    Dim dr As DialogResult = MessageBox.Show("Income statement tag not found.")
                End Try
            End If
            If (IsSubScheduleNode(CalendarTree.CurrentNode) = True Or IsLinkedNode(CalendarTree.CurrentNode) = True) Then
                Dim ffdf As Boolean = ApplyNodeHighlight(CInt(Val(CalendarTree.CurrentNode.Tag(0))))
            End If

        Catch ex As Exception
            ' Any failure is shown as a message box. Changes made to nodes and tables before the
            ' failure are kept.
            Dim dlrErr As DialogResult = MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The dialog text is prefilled from the "footnote" column of the first row of Tag(1). An empty
    ''' table raises an exception, which is shown as a message.
    ''' </summary>
    Private Sub AddFootNote2(sender As Object, e As EventArgs)
        Try
            FormRegistry.AddFootNoteForm = New frm_AddFootNote
            FormRegistry.AddFootNoteForm.TextBox1.Text = DelApostrophe(CType(CalendarTree.CurrentNode.Tag(1), DataTable).Rows(0)("footnote"))
            ' With TopLevel False the footnote form can be hosted as a child control. FormType is
            ' set through the Frm_Opacity type rather than the new instance.
            FormRegistry.AddFootNoteForm.TopLevel = False

            FormRegistry.OpacityForm = New Frm_Opacity()
            Frm_Opacity.FormType = "footnote"
            Dim DlgRes8 As DialogResult = FormRegistry.OpacityForm.ShowDialog
            ' DlgRes8 is not checked, so the id is logged and every row updated whatever button
            ' closed the dialog.
            Dim newRowDel As DataRow = DtDel.Rows.Add(Val(CalendarTree.CurrentNode.Tag(0)), "")

            ' Each row of the node's current table takes the new footnote and is appended to
            ' TagTable as a seven-value row built from its button columns.
            For Each drtemp As DataRow In CType(CalendarTree.CurrentNode.Tag(1), DataTable).Rows
                drtemp.Item("footnote") = footnte
                Dim dr As DataRow = TagTable.Rows.Add(0,
                                                      Val(drtemp.Item(GetStringAsDefault.buttonID)),
                                                      CDbl(DelApostrophe(drtemp.Item(GetStringAsDefault.buttonLabel))),
                                                      DelApostrophe(drtemp.Item(GetStringAsDefault.buttonEName)),
                                                      DelApostrophe(drtemp.Item(GetStringAsDefault.buttonTyped)),
                                                      DelApostrophe(drtemp.Item(GetStringAsDefault.buttonDesigner)),
                                                      footnte)
            Next
            saveSelectedNode()
            ' AddApostrophe is applied before the empty check, and the font of column 0 marks
            ' whether a footnote is present.
            If AddApostrophe(footnte) <> "" Then
                SetModifiedFont(CalendarTree.CurrentNode, 0)
            Else
                SetRegularFontSpecific(CalendarTree.CurrentNode, 0)
            End If
        Catch ex As Exception
            Dim dlrErr As DialogResult = MessageBox.Show(ex.Message)
        End Try

    End Sub


End Class
End Namespace
