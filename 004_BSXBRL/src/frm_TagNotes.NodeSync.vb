' Keeps the tree grid and its backing tables in step with the current node. SyncNodeData finds the
' node's rows in two TagData tables, rescales an amount cell, queues the node's key for deletion
' and re-adds its row to form-level and Tag-held tables. It then recalculates amounts, saves the
' selection, refreshes the statement summary label and may highlight the node. ApplyCellLocks
' makes cells 7 to 11 of a row read-only. ConfirmDelete, after a Yes, either deletes a
' Dimension_Table record and reloads Axis_Table, or looks up and refreshes a node.
Imports System.Runtime.InteropServices
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports System.Data.OleDb
Imports App

Partial Public Class frm_TagNotes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works entirely from CalendarTree.CurrentNode, and sender is never read; the table updates
    ''' must come before the amount recalculation, saveSelectedNode and the label refresh, which
    ''' read the refreshed cells.
    ''' </summary>
    Private Sub SyncNodeData(sender As Object)
        Dim dr, drp As DataRow
        Try
            ' The filter ends with the number read late-bound from the node's Tag; Val turns
            ' non-numeric text into 0. If no row matches, (0) throws and the Catch leaves dr as
            ' Nothing, so a missing row and any lookup error are treated alike: the branch below
            ' is skipped.
            dr = TagData.Tables(ManifestKeyHolder.GetInt(337944)).Select(ManifestDataHolder.GetString2(43199) & Val(CStr(CallByName(CalendarTree.CurrentNode.Tag, ManifestDataHolder.GetString2(446219), CallType.Get, ManifestKeyHolder.GetInt(337956)))))(0)
        Catch ex As Exception
            dr = Nothing
        End Try
        Try
            ' An independent lookup in a second table, so drp can be found when dr is not, and the
            ' reverse.
            drp = TagData.Tables(ManifestKeyHolder.GetInt(337964)).Select(ManifestDataHolder.GetString2(43199) & Val(CStr(CallByName(CalendarTree.CurrentNode.Tag, ManifestDataHolder.GetString2(446219), CallType.Get, ManifestKeyHolder.GetInt(337976)))))(0)
        Catch ex As Exception
            drp = Nothing
        End Try
        If dr IsNot Nothing Then
            ' Rescales only a non-empty cell 13: with "12.5" and a constant k the cell becomes
            ' (12.5 * k) as text. The cell is not reset first, so each run of this method
            ' multiplies the stored value again.
            If CStr(SessionState.Clean(CalendarTree.CurrentNode.Cells(13).Value)) <> "" Then
                CalendarTree.CurrentNode.Cells(13).Value = (Val(CalendarTree.CurrentNode.Cells(13).Value) * ManifestKeyHolder.GetConstant(338000)).ToString()
            End If
            ' Queues the node's key in DtDel with an empty second column, then adds a fresh
            ' six-value row to TagTable built from dr's "DC" column, the node's cell 12 amount and
            ' three text columns of dr.
            DtDel.Rows.Add({Val(CalendarTree.CurrentNode.Tag(ManifestKeyHolder.GetInt(338024))), ""})
            TagTable.Rows.Add({ManifestKeyHolder.GetInt(338040), Val(SessionState.Clean(dr("DC"))), Val(SessionState.Clean(CalendarTree.CurrentNode.Cells(12).Value)), SessionState.Clean(dr(ManifestDataHolder.GetString2(296119))), SessionState.Clean(dr(ManifestDataHolder.GetString2(27604))), SessionState.Clean(dr(ManifestDataHolder.GetString2(296138)))})
            ' The node's own Tag tables are cleared and refilled with the same six values, leaving
            ' them holding that one new row.
            CType(CalendarTree.CurrentNode.Tag(ManifestKeyHolder.GetInt(338076)), DataTable).Rows.Clear()
            CType(CalendarTree.CurrentNode.Tag(ManifestKeyHolder.GetInt(338088)), DataTable).Rows.Add({ManifestKeyHolder.GetInt(338100), Val(SessionState.Clean(dr("DC"))), Val(SessionState.Clean(CalendarTree.CurrentNode.Cells(12).Value)), SessionState.Clean(dr(ManifestDataHolder.GetString2(296119))), SessionState.Clean(dr(ManifestDataHolder.GetString2(27604))), SessionState.Clean(dr(ManifestDataHolder.GetString2(296138)))})
        End If
        If drp IsNot Nothing Then
            ' Mirrors the dr branch for the second lookup: cell 8 is rescaled, PrevDtDel and
            ' Prevdt receive the rows, but the amount in the new rows still comes from cell 12.
            If CStr(SessionState.Clean(CalendarTree.CurrentNode.Cells(8).Value)) <> "" Then
                CalendarTree.CurrentNode.Cells(8).Value = (Val(CalendarTree.CurrentNode.Cells(8).Value) * ManifestKeyHolder.GetConstant(338144)).ToString()
            End If
            PrevDtDel.Rows.Add({Val(CalendarTree.CurrentNode.Tag(ManifestKeyHolder.GetInt(338168))), ""})
            Prevdt.Rows.Add({ManifestKeyHolder.GetInt(338184), Val(SessionState.Clean(drp("DC"))), Val(SessionState.Clean(CalendarTree.CurrentNode.Cells(12).Value)), SessionState.Clean(drp(ManifestDataHolder.GetString2(296119))), SessionState.Clean(drp(ManifestDataHolder.GetString2(27604))), SessionState.Clean(drp(ManifestDataHolder.GetString2(296138)))})
            CType(CalendarTree.CurrentNode.Tag(ManifestKeyHolder.GetInt(338220)), DataTable).Rows.Clear()
            CType(CalendarTree.CurrentNode.Tag(ManifestKeyHolder.GetInt(338232)), DataTable).Rows.Add({ManifestKeyHolder.GetInt(338244), Val(SessionState.Clean(drp("DC"))), Val(SessionState.Clean(CalendarTree.CurrentNode.Cells(12).Value)), SessionState.Clean(drp(ManifestDataHolder.GetString2(296119))), SessionState.Clean(drp(ManifestDataHolder.GetString2(27604))), SessionState.Clean(drp(ManifestDataHolder.GetString2(296138)))})
        End If
        Dim dr2() As DataRow
        Dim ChildNotAxisMemberNode As AdvancedDataGridView.TreeGridNode
        Dim ChildIsAxisMemberNode As AdvancedDataGridView.TreeGridNode = Nothing
        ' A blank normalized cell on the resolved target node sends the parent's Tag id to
        ' AppendNodeRows; otherwise the node's amounts are written, and calculated nodes also copy
        ' totals onto one child.
        If TextNormalizer.Normalize(CStr(ResolveTargetNode(CalendarTree.CurrentNode).Cells(ManifestKeyHolder.GetInt(338272)).Value)) = TextNormalizer.NormalizeKey("") Then
            AppendNodeRows(CInt(Val(CalendarTree.CurrentNode.Parent.Tag(ManifestKeyHolder.GetInt(338288)))))
        Else
            WriteNodeAmounts(CInt(Val(CalendarTree.CurrentNode.Tag(ManifestKeyHolder.GetInt(338300)))), CalendarTree.CurrentNode)
            ' Or, not OrElse, so both comparisons run and ResolveTargetNode is called for each.
            If TextNormalizer.Normalize(CStr(ResolveTargetNode(CalendarTree.CurrentNode).Cells(ManifestKeyHolder.GetInt(338304)).Value)) = TextNormalizer.NormalizeKey("Tagged Member From RecordSet To Calculate") Or TextNormalizer.Normalize(CStr(ResolveTargetNode(CalendarTree.CurrentNode).Cells(ManifestKeyHolder.GetInt(338316)).Value)) = TextNormalizer.NormalizeKey("Tagged Non-Member From RecordSet To Calculate") Then
                ' Candidate children are rows with a non-zero ParentTagOID. The first one whose
                ' DimTagOID is found under the target node is updated, and the Exit For at the end
                ' of the loop means at most one child node changes.
                dr2 = TagData.Tables(ManifestKeyHolder.GetInt(338328)).Select("ParentTagOID<>0")
                For Each ChildCalcRow As DataRow In dr2
                    ChildNotAxisMemberNode = GetNode(CInt(Val(ChildCalcRow("DimTagOID"))), ResolveTargetNode(CalendarTree.CurrentNode))
                    If ChildNotAxisMemberNode IsNot Nothing Then
                        Dim dr3() As DataRow
                        ' After this loop ChildIsAxisMemberNode holds the first matching node, or
                        ' Nothing when no row matched or the filtered set was empty.
                        dr3 = TagData.Tables(ManifestKeyHolder.GetInt(338336)).Select(ManifestDataHolder.GetString2(447445))
                        For Each ChildCalcAxisMember As DataRow In dr3
                            ChildIsAxisMemberNode = GetNode(CInt(Val(ChildCalcAxisMember("DimTagOID"))), ResolveTargetNode(CalendarTree.CurrentNode))
                            If ChildIsAxisMemberNode IsNot Nothing Then
                                Exit For
                            End If
                        Next
                        ' "Sundry Members" is searched under the same target node, with False as
                        ' the third argument.
                        Dim ChildIsAxisMemberNodeByName As AdvancedDataGridView.TreeGridNode = GetNodeByName("Sundry Members", ResolveTargetNode(CalendarTree.CurrentNode), False)
                        ' Sums the two source nodes' cell values, and a missing node adds 0.0:
                        ' cell 10 values "100" and "25" give 125. Cell 11 is summed the same way
                        ' on the next line.
                        ChildNotAxisMemberNode.Cells(10).Value = If(ChildIsAxisMemberNode Is Nothing, 0.0, Val(CStr(SessionState.Clean(ChildIsAxisMemberNode.Cells(10).Value)))) + If(ChildIsAxisMemberNodeByName Is Nothing, 0.0, Val(CStr(SessionState.Clean(ChildIsAxisMemberNodeByName.Cells(10).Value))))
                        ChildNotAxisMemberNode.Cells(11).Value = If(ChildIsAxisMemberNode Is Nothing, 0.0, Val(CStr(SessionState.Clean(ChildIsAxisMemberNode.Cells(11).Value)))) + If(ChildIsAxisMemberNodeByName Is Nothing, 0.0, Val(CStr(SessionState.Clean(ChildIsAxisMemberNodeByName.Cells(11).Value))))
                        ' Both Tag tables of the child are emptied before each receives one row:
                        ' the key read from the child's Tag, a numeric cell, an empty column, a
                        ' text cell and an empty column.
                        CType(ChildNotAxisMemberNode.Tag(ManifestKeyHolder.GetInt(338384)), DataTable).Rows.Clear()
                        CType(ChildNotAxisMemberNode.Tag(ManifestKeyHolder.GetInt(338396)), DataTable).Rows.Clear()
                        CType(ChildNotAxisMemberNode.Tag(ManifestKeyHolder.GetInt(338408)), DataTable).Rows.Add({ManifestKeyHolder.GetInt(338420), Val(CStr(CallByName(ChildNotAxisMemberNode.Tag, ManifestDataHolder.GetString2(446219), CallType.Get, ManifestKeyHolder.GetInt(338436)))), Val(SessionState.Clean(ChildNotAxisMemberNode.Cells(ManifestKeyHolder.GetInt(338444)).Value)), "", CStr(SessionState.Clean(ChildNotAxisMemberNode.Cells(ManifestKeyHolder.GetInt(338456)).Value)), ""})
                        CType(ChildNotAxisMemberNode.Tag(ManifestKeyHolder.GetInt(338472)), DataTable).Rows.Add({ManifestKeyHolder.GetInt(338484), Val(CStr(CallByName(ChildNotAxisMemberNode.Tag, ManifestDataHolder.GetString2(446219), CallType.Get, ManifestKeyHolder.GetInt(338500)))), Val(SessionState.Clean(ChildNotAxisMemberNode.Cells(ManifestKeyHolder.GetInt(338508)).Value)), "", CStr(SessionState.Clean(ChildNotAxisMemberNode.Cells(ManifestKeyHolder.GetInt(338520)).Value)), ""})
                        ' The child's key is queued in both delete tables, and matching rows go to
                        ' Prevdt and TagTable, as was done for the current node above.
                        PrevDtDel.Rows.Add({Val(ChildNotAxisMemberNode.Tag(ManifestKeyHolder.GetInt(338544))), ""})
                        DtDel.Rows.Add({Val(ChildNotAxisMemberNode.Tag(ManifestKeyHolder.GetInt(338568))), ""})
                        Prevdt.Rows.Add({ManifestKeyHolder.GetInt(338584), Val(CStr(CallByName(ChildNotAxisMemberNode.Tag, ManifestDataHolder.GetString2(446219), CallType.Get, ManifestKeyHolder.GetInt(338600)))), Val(SessionState.Clean(ChildNotAxisMemberNode.Cells(ManifestKeyHolder.GetInt(338608)).Value)), "", CStr(SessionState.Clean(ChildNotAxisMemberNode.Cells(ManifestKeyHolder.GetInt(338620)).Value)), ""})
                        TagTable.Rows.Add({ManifestKeyHolder.GetInt(338636), Val(CStr(CallByName(ChildNotAxisMemberNode.Tag, ManifestDataHolder.GetString2(446219), CallType.Get, ManifestKeyHolder.GetInt(338652)))), Val(SessionState.Clean(ChildNotAxisMemberNode.Cells(ManifestKeyHolder.GetInt(338660)).Value)), "", CStr(SessionState.Clean(ChildNotAxisMemberNode.Cells(ManifestKeyHolder.GetInt(338672)).Value)), ""})
                        Exit For
                    End If
                Next
            End If
        End If
        saveSelectedNode()
        ' Only the two statement types update the label; for any other WebCombo1 text it keeps its
        ' previous text.
        Select Case WebCombo1.Text
            Case "Income Statement"
                Try
                    Dim Gr1 = GetNodeByName("Statement of Profit and Loss", Nothing, True)
                    Dim SubGr1 = GetNodeByName("Expenditure", Gr1, ManifestKeyHolder.GetInt(338692) <> 0)
                    Dim SubGr2 = GetNodeByName("Income", Gr1, ManifestKeyHolder.GetInt(338696) <> 0)
                    ' Profit is Expenditure minus Income on cell 12: 800 and 1000 give "Profit (
                    ' -200 )". Cell 14 is differenced the same way. A missing node makes .Cells
                    ' throw, which clears the label and shows a message.
                    lbl_Message.Text = "Profit ( " & (Val(SubGr1.Cells(12).Value) - Val(SubGr2.Cells(12).Value)).ToString() & " ) Changes by ( " & (Val(SubGr1.Cells(14).Value) - Val(SubGr2.Cells(14).Value)).ToString()
                Catch ex As Exception
                    lbl_Message.Text = ""
                    MessageBox.Show("Can not Retrieve Data from FM .. .. ..")
                End Try
            Case "Balance Sheet"
                Dim Gr1, SubGr1 As AdvancedDataGridView.TreeGridNode
                Try
                    Gr1 = GetNodeByName("Statement of Financial Position", Nothing, True)
                    SubGr1 = GetNodeByName("Net Assets", Gr1, ManifestKeyHolder.GetInt(338724) <> 0)
                    ' Shows the Net Assets node's cell 12 and cell 14 values directly, with no
                    ' subtraction.
                    lbl_Message.Text = "Capital & Liablites ( " & Val(SubGr1.Cells(12).Value).ToString() & " ) Changes by ( " & Val(SubGr1.Cells(14).Value).ToString()
                Catch ex As Exception
                    lbl_Message.Text = ""
                    MessageBox.Show("Can not Retrieve Data from FM .. .. ..")
                End Try
        End Select
        ' Or evaluates both checks; either one being true applies the highlight using the node's
        ' Tag id.
        If IsSubScheduleNode(CalendarTree.CurrentNode) Or IsLinkedNode(CalendarTree.CurrentNode) Then
            ApplyNodeHighlight(CInt(Val(CalendarTree.CurrentNode.Tag(ManifestKeyHolder.GetInt(338744)))))
        End If
    End Sub

    ''' <summary>
    ''' Runs for a cell event and maps e.RowIndex to its tree node, so it needs a real row index; a
    ''' header index of -1 makes Rows throw.
    ''' </summary>
    Private Sub ApplyCellLocks(sender As Object, e As DataGridViewCellEventArgs)
        Dim grv As AdvancedDataGridView.TreeGridNode = CalendarTree.GetNodeForRow(CalendarTree.Rows(e.RowIndex))
        grv.Cells(7).ReadOnly = True
        grv.Cells(8).ReadOnly = True
        grv.Cells(9).ReadOnly = True
        grv.Cells(10).ReadOnly = True
        grv.Cells(11).ReadOnly = True
    End Sub

    ''' <summary>
    ''' Nothing happens unless the user answers Yes. Axis and Member nodes, identified by their cell
    ''' 5 text, take the database path; every other node is refreshed from a table lookup.
    ''' </summary>
    Private Sub ConfirmDelete(sender As Object, e As EventArgs)
        If MessageBox.Show("Are you sure ?", "Brasatia", MessageBoxButtons.YesNo, CType(ManifestKeyHolder.GetInt(338792), MessageBoxIcon)) = DialogResult.Yes Then
            If TextNormalizer.Normalize(CStr(CalendarTree.CurrentNode.Cells(5).Value)) = CStr(TextNormalizer.NormalizeKey("[Axis]")) Or TextNormalizer.Normalize(CStr(CalendarTree.CurrentNode.Cells(5).Value)) = CStr(TextNormalizer.NormalizeKey("[Member]")) Then
                Dim cmd As OleDbCommand
                Dim OcnFW As OleDbConnection
                ' The connection string is built from the report file name, the user name and a
                ' fixed suffix.
                OcnFW = New OleDbConnection(AppSettings.ReportFileName & AppSettings.UserName & ManifestDataHolder.GetString2(45517))
                Try
                    cmd = New OleDbCommand("", OcnFW)
                    ' Only sub-schedule nodes delete from Dimension_Table, by the OID held in
                    ' their Tag. Axis_Table is then emptied and refilled from the whole table so
                    ' TagData matches the database.
                    If IsSubScheduleNode(CalendarTree.CurrentNode) Then
                        Dim dbloid As Integer = CInt(Val(CStr(CalendarTree.CurrentNode.Tag(ManifestKeyHolder.GetInt(338832)))))
                        cmd.CommandText = "Delete from Dimension_Table where OID=" & dbloid.ToString()
                        cmd.CommandType = CommandType.Text
                        Dim i1 As Integer = cmd.ExecuteNonQuery()
                        TagData.Tables("Axis_Table").Rows.Clear()
                        i1 = New OleDbDataAdapter("SELECT * FROM Dimension_Table", OcnFW).Fill(TagData, "Axis_Table")
                    End If
                    ' Cell 12 is cleared for every Axis or Member node, after any delete. An
                    ' exception skips the remaining steps in the Try and is not reported.
                    CalendarTree.CurrentNode.Cells(12).Value = ""
                    OcnFW.Close()
                Catch ex As Exception
                End Try
            Else
                ' Finds the node's row by the Tag key and reads the node index from it. There is
                ' no Catch here, so a missing row makes (0) throw out of the handler.
                Dim nodeIndex As Integer = CInt(CStr(TagData.Tables(ManifestKeyHolder.GetInt(338844)).Select(ManifestDataHolder.GetString2(46450) & Val(CalendarTree.CurrentNode.Tag(ManifestKeyHolder.GetInt(338856))))(0)(ManifestDataHolder.GetString2(446139))))
                Dim GrV As AdvancedDataGridView.TreeGridNode = GetNode(nodeIndex, Nothing)
                RefreshNode(GrV)
            End If
        End If
    End Sub
End Class
