' Removes rows from DataTables stored in a tree-grid node's Tag and records the node in the
' form-level deletion tables PrevDtDel and DtDel. Each removed or matching row's key is first
' passed to WriteNoteRow, then FillNodeCells and saveSelectedNode run. Depending on the cells of
' the resolved target node and of the parent, either AppendNodeRows runs for the parent, or
' WriteNodeAmounts runs for the node and one dependent node's two cells are recomputed. In that
' second case the dependent node's rows are also rebuilt in its Tag tables, PrevDtDel, DtDel,
' Prevdt and TagTable. The method ends by refreshing lbl_Message for the WebCombo1 selection and
' highlighting sub-schedule or linked nodes.
Imports AdvancedDataGridView
Imports App

Partial Public Class frm_TagNotes
    Inherits Form

    ''' <summary>
    ''' An empty f takes every row of the node's tables; a non-empty f acts only on rows whose
    ''' compared column equals f after trimming and upper-casing both sides. An exception anywhere
    ''' outside the inner Try blocks is caught at the end, so every later step, including the
    ''' message and highlight updates, is skipped without notice.
    ''' </summary>
    Private Sub ProcessNodeNotes(e As TreeGridNode, Optional f As String = "")
        Dim linkedNode As TreeGridNode = Nothing
        Try
            If f = "" Then
                ' Each row's key is built with String.Concat, so a DBNull or Nothing cell becomes
                ' an empty string. A failure in WriteNoteRow skips only that row, and the loop
                ' goes on.
                For Each noteRow As DataRow In CType(e.Tag(EnumLookup.GetInt(334204)), DataTable).Rows
                    Try
                        Dim noteKey As String = [String].Concat(noteRow(ManifestDataHolder.GetString2(297277)))
                        WriteNoteRow(noteKey)
                    Catch ex As Exception
                    End Try
                Next
                For Each noteRow As DataRow In CType(e.Tag(EnumLookup.GetInt(334216)), DataTable).Rows
                    Try
                        Dim noteKey As String = [String].Concat(noteRow(ManifestDataHolder.GetString2(297277)))
                        WriteNoteRow(noteKey)
                    Catch ex As Exception
                    End Try
                Next

                ' Whole tables are cleared in this branch, with no row-by-row matching. The node's
                ' id is added to PrevDtDel only when a Select on that id finds no existing row, so
                ' one id gets one entry. The blank second column marks a removal that was not
                ' filtered.
                CType(e.Tag(EnumLookup.GetInt(334228)), DataTable).Rows.Clear()
                If PrevDtDel.Select(ManifestDataHolder.GetString2(46450) & CStr(e.Tag(EnumLookup.GetInt(334240)))).Length = 0 Then
                    ' Val keeps the leading number and stops at the first invalid character:
                    ' "12abc" gives 12, and a non-numeric id gives 0.
                    Dim addedRow As DataRow = PrevDtDel.Rows.Add(New Object() {Val(CStr(e.Tag(EnumLookup.GetInt(334260)))), ""})
                End If
                CType(e.Tag(EnumLookup.GetInt(334276)), DataTable).Rows.Clear()
                If DtDel.Select(ManifestDataHolder.GetString2(46450) & CStr(e.Tag(EnumLookup.GetInt(334288)))).Length = 0 Then
                    Dim addedRow As DataRow = DtDel.Rows.Add(New Object() {Val(CStr(e.Tag(EnumLookup.GetInt(334308)))), ""})
                End If
            Else
                For Each noteRow As DataRow In CType(e.Tag(EnumLookup.GetInt(334324)), DataTable).Rows
                    ' Both sides are trimmed and upper-cased, so a cell " total " matches f =
                    ' "Total". The key passed on is the untrimmed cell value, not f.
                    If UCase(Trim([String].Concat(noteRow(ManifestDataHolder.GetString2(296138))))) = Trim(UCase(f)) Then
                        Try
                            Dim noteKey As String = [String].Concat(noteRow(ManifestDataHolder.GetString2(296138)))
                            WriteNoteRow(noteKey)
                        Catch ex As Exception
                        End Try
                    End If
                Next
                For Each noteRow As DataRow In CType(e.Tag(EnumLookup.GetInt(334340)), DataTable).Rows
                    If UCase(Trim([String].Concat(noteRow(ManifestDataHolder.GetString2(296138))))) = Trim(UCase(f)) Then
                        Try
                            Dim noteKey As String = [String].Concat(noteRow(ManifestDataHolder.GetString2(296138)))
                            WriteNoteRow(noteKey)
                        Catch ex As Exception
                        End Try
                    End If
                Next

                ' Matching rows are collected before any are removed, so the table is not
                ' enumerated while rows are being removed.
                Dim matchedRows As ArrayList = New ArrayList
                For Each noteRow As DataRow In CType(e.Tag(EnumLookup.GetInt(334356)), DataTable).Rows
                    If Trim(UCase(f)) = UCase(Trim([String].Concat(noteRow(ManifestDataHolder.GetString2(296138))))) Then
                        Dim position As Integer = matchedRows.Add(noteRow)
                    End If
                Next
                ' A failing remove ends the loop at that row; rows already removed stay removed.
                Try
                    For i As Integer = 0 To matchedRows.Count - 1
                        CType(e.Tag(EnumLookup.GetInt(334380)), DataTable).Rows.Remove(CType(matchedRows(i), DataRow))
                    Next
                Catch ex As Exception
                End Try
                ' The same existence check as in the unfiltered branch applies here. This time the
                ' row stores f, which records which value's rows were removed.
                If PrevDtDel.Select(ManifestDataHolder.GetString2(46450) & CStr(e.Tag(EnumLookup.GetInt(334396)))).Length = 0 Then
                    Dim addedRow As DataRow = PrevDtDel.Rows.Add(New Object() {Val(CStr(e.Tag(EnumLookup.GetInt(334416)))), f})
                End If

                ' A fresh list keeps rows of the first table from being removed a second time from
                ' the second table.
                matchedRows = New ArrayList
                For Each noteRow As DataRow In CType(e.Tag(EnumLookup.GetInt(334432)), DataTable).Rows
                    If Trim(UCase(f)) = UCase(Trim([String].Concat(noteRow(ManifestDataHolder.GetString2(296138))))) Then
                        Dim position As Integer = matchedRows.Add(noteRow)
                    End If
                Next
                Try
                    For i As Integer = 0 To matchedRows.Count - 1
                        CType(e.Tag(EnumLookup.GetInt(334456)), DataTable).Rows.Remove(CType(matchedRows(i), DataRow))
                    Next
                Catch ex As Exception
                End Try
                If DtDel.Select(ManifestDataHolder.GetString2(46450) & CStr(e.Tag(EnumLookup.GetInt(334472)))).Length = 0 Then
                    Dim addedRow As DataRow = DtDel.Rows.Add(New Object() {Val(CStr(e.Tag(EnumLookup.GetInt(334492)))), f})
                End If
            End If

            ' The node's cells are refilled from its Tag id only after its tables have been
            ' changed. saveSelectedNode then runs before any dependent values are recalculated.
            FillNodeCells(CInt(e.Tag(EnumLookup.GetInt(334508))), e)
            saveSelectedNode()

            ' VB's Or and And do not short-circuit, so every operand runs on each call, including
            ' each ResolveTargetNode(e) call and each e.Parent.Cells read. If e has no parent, the
            ' resulting exception lands in the outer Catch. And binds tighter than Or, so
            ' IsLinkedNode(e) together with an empty target cell forms a single alternative.
            If UCase(Trim(CStr(ResolveTargetNode(e).Cells(EnumLookup.GetInt(334512)).Value))) = UCase(ManifestDataHolder.GetString2(446595)) Or
                IsLinkedNode(e) And Trim(UCase(CStr(ResolveTargetNode(e).Cells(EnumLookup.GetInt(334524)).Value))) = "" Or
                Trim(UCase(CStr(e.Parent.Cells(EnumLookup.GetInt(334536)).Value))) = UCase(ManifestDataHolder.GetString2(446648)) Or
                Trim(UCase(CStr(e.Parent.Cells(EnumLookup.GetInt(334548)).Value))) = UCase(ManifestDataHolder.GetString2(446711)) Or
                Trim(UCase(CStr(e.Parent.Cells(EnumLookup.GetInt(334560)).Value))) = UCase(ManifestDataHolder.GetString2(446782)) Or
                Trim(UCase(CStr(e.Parent.Cells(EnumLookup.GetInt(334572)).Value))) = UCase(ManifestDataHolder.GetString2(446845)) Or
                Trim(UCase(CStr(e.Parent.Cells(EnumLookup.GetInt(334584)).Value))) = UCase(ManifestDataHolder.GetString2(446912)) Or
                Trim(UCase(CStr(e.Parent.Cells(EnumLookup.GetInt(334596)).Value))) = UCase(ManifestDataHolder.GetString2(446959)) Or
                Trim(UCase(CStr(e.Parent.Cells(EnumLookup.GetInt(334608)).Value))) = UCase(ManifestDataHolder.GetString2(446648)) Or
                Trim(UCase(CStr(e.Parent.Cells(EnumLookup.GetInt(334620)).Value))) = UCase(ManifestDataHolder.GetString2(447034)) Or
                Trim(UCase(CStr(e.Parent.Cells(EnumLookup.GetInt(334632)).Value))) = UCase(ManifestDataHolder.GetString2(447111)) Then

                ' When any alternative matches, the recalculation is driven by the parent's Tag id
                ' instead of this node's own id.
                AppendNodeRows(CInt(Val(e.Parent.Tag(EnumLookup.GetInt(334652)))))
            Else
                WriteNodeAmounts(CInt(Val(e.Tag(EnumLookup.GetInt(334664)))), e)
                ' The dependent-node recomputation below happens only when the resolved target
                ' node's cell equals one of these two values.
                If UCase(Trim(CStr(ResolveTargetNode(e).Cells(EnumLookup.GetInt(334668)).Value))) = UCase(ManifestDataHolder.GetString2(447192)) Or
                    UCase(Trim(CStr(ResolveTargetNode(e).Cells(EnumLookup.GetInt(334680)).Value))) = UCase(ManifestDataHolder.GetString2(447257)) Then
                    Dim targetRows() As DataRow = TagData.Tables(EnumLookup.GetInt(334692)).Select(ManifestDataHolder.GetString2(447326))

                    ' Only the first selected row that resolves to an existing node under the
                    ' target is processed, because of the Exit For after the update. Rows whose
                    ' node is not found are passed over.
                    For Each targetRow As DataRow In targetRows
                        Dim targetNode As TreeGridNode = GetNode(CInt(Val(targetRow(ManifestDataHolder.GetString2(26016)))), ResolveTargetNode(e))
                        If targetNode IsNot Nothing Then
                            Dim linkedRows() As DataRow = TagData.Tables(EnumLookup.GetInt(334700)).Select(ManifestDataHolder.GetString2(447445))
                            ' linkedNode keeps the first matching node found. If none is found it
                            ' stays Nothing and adds 0 to the sums below.
                            For Each linkedRow As DataRow In linkedRows
                                linkedNode = GetNode(CInt(Val(linkedRow(ManifestDataHolder.GetString2(26016)))), ResolveTargetNode(e))
                                If linkedNode IsNot Nothing Then
                                    Exit For
                                End If
                            Next
                            Dim adjustNode As TreeGridNode = GetNodeByName(ManifestDataHolder.GetString2(447570), ResolveTargetNode(e), EnumLookup.GetInt(334712) <> 0)
                            ' A missing node gives String.Concat(Nothing) = "" and so Val("") = 0.
                            ' For example, a linked value of "150" with no adjustment node gives
                            ' 150, and the same linked value with an adjustment of " -20 " gives
                            ' 130.
                            targetNode.Cells(EnumLookup.GetInt(334716)).Value = Val(Trim([String].Concat(If(linkedNode Is Nothing, Nothing, linkedNode.Cells(EnumLookup.GetInt(334720)).Value)))) + Val(Trim([String].Concat(If(adjustNode Is Nothing, Nothing, adjustNode.Cells(EnumLookup.GetInt(334724)).Value))))
                            targetNode.Cells(EnumLookup.GetInt(334728)).Value = Val(Trim([String].Concat(If(linkedNode Is Nothing, Nothing, linkedNode.Cells(EnumLookup.GetInt(334732)).Value)))) + Val(Trim([String].Concat(If(adjustNode Is Nothing, Nothing, adjustNode.Cells(EnumLookup.GetInt(334736)).Value))))

                            ' Both Tag tables are emptied first, so after the rebuild each holds
                            ' exactly the single recomputed row.
                            CType(targetNode.Tag(EnumLookup.GetInt(334748)), DataTable).Rows.Clear()
                            CType(targetNode.Tag(EnumLookup.GetInt(334760)), DataTable).Rows.Clear()

                            ' The second field is read late-bound through CallByName on the Tag
                            ' with an index argument. Numeric fields go through Val, and the text
                            ' field is trimmed.
                            Dim addedRow As DataRow = CType(targetNode.Tag(EnumLookup.GetInt(334772)), DataTable).Rows.Add(New Object() {
                                EnumLookup.GetInt(334784),
                                Val(CStr(CallByName(targetNode.Tag, ManifestDataHolder.GetString2(446219), CallType.Get, EnumLookup.GetInt(334800)))),
                                Val([String].Concat(targetNode.Cells(EnumLookup.GetInt(334808)).Value)),
                                "",
                                Trim([String].Concat(targetNode.Cells(EnumLookup.GetInt(334820)).Value)),
                                ""})
                            addedRow = CType(targetNode.Tag(EnumLookup.GetInt(334836)), DataTable).Rows.Add(New Object() {
                                EnumLookup.GetInt(334848),
                                Val(CStr(CallByName(targetNode.Tag, ManifestDataHolder.GetString2(446219), CallType.Get, EnumLookup.GetInt(334864)))),
                                Val([String].Concat(targetNode.Cells(EnumLookup.GetInt(334872)).Value)),
                                "",
                                Trim([String].Concat(targetNode.Cells(EnumLookup.GetInt(334884)).Value)),
                                ""})

                            ' Unlike the earlier additions, these two are not guarded by a Select
                            ' check, so the target's id is added even if it is already present.
                            addedRow = PrevDtDel.Rows.Add(New Object() {Val(targetNode.Tag(EnumLookup.GetInt(334908))), ""})
                            addedRow = DtDel.Rows.Add(New Object() {Val(targetNode.Tag(EnumLookup.GetInt(334932))), ""})

                            ' The same six-field row shape is also appended to Prevdt and
                            ' TagTable. The same computed values therefore reach the node's own
                            ' tables and the form-level tables.
                            addedRow = Prevdt.Rows.Add(New Object() {
                                EnumLookup.GetInt(334948),
                                Val(CStr(CallByName(targetNode.Tag, ManifestDataHolder.GetString2(446219), CallType.Get, EnumLookup.GetInt(334964)))),
                                Val([String].Concat(targetNode.Cells(EnumLookup.GetInt(334972)).Value)),
                                "",
                                Trim([String].Concat(targetNode.Cells(EnumLookup.GetInt(334984)).Value)),
                                ""})
                            addedRow = TagTable.Rows.Add(New Object() {
                                EnumLookup.GetInt(335000),
                                Val(CStr(CallByName(targetNode.Tag, ManifestDataHolder.GetString2(446219), CallType.Get, EnumLookup.GetInt(335016)))),
                                Val([String].Concat(targetNode.Cells(EnumLookup.GetInt(335024)).Value)),
                                "",
                                Trim([String].Concat(targetNode.Cells(EnumLookup.GetInt(335036)).Value)),
                                ""})
                            Exit For
                        End If
                    Next
                End If
            End If
            ' The selection is saved again so that it reflects the recomputed target node.
            saveSelectedNode()

            ' The summary label depends on the current WebCombo1 text. Any other text leaves
            ' lbl_Message unchanged.
            If WebCombo1.Text = ManifestDataHolder.GetString2(218516) Then
                Try
                    Dim sheetNode As TreeGridNode = GetNodeByName(ManifestDataHolder.GetString2(296165), Nothing, EnumLookup.GetInt(335052) <> 0)
                    Dim firstNode As TreeGridNode = GetNodeByName(ManifestDataHolder.GetString2(296222), sheetNode, EnumLookup.GetInt(335056) <> 0)
                    Dim secondNode As TreeGridNode = GetNodeByName(ManifestDataHolder.GetString2(296251), sheetNode, EnumLookup.GetInt(335060) <> 0)
                    ' The label shows two differences between the same pair of nodes, one for each
                    ' of two columns. For example, 500 − 320 gives 180. Val turns empty cells into
                    ' 0.
                    lbl_Message.Text = ManifestDataHolder.GetString2(448505) &
                        (Val(firstNode.Cells(EnumLookup.GetInt(335064)).Value) - Val(secondNode.Cells(EnumLookup.GetInt(335068)).Value)).ToString() &
                        ManifestDataHolder.GetString2(296379) &
                        (Val(firstNode.Cells(EnumLookup.GetInt(335072)).Value) - Val(secondNode.Cells(EnumLookup.GetInt(335076)).Value)).ToString()
                Catch ex As Exception
                    ' A node that is not found makes GetNodeByName's result Nothing, and the cell
                    ' access then throws. The label is cleared and a message box is shown instead
                    ' of a partial text.
                    lbl_Message.Text = ""
                    Dim dr2 As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(296418))
                End Try
            ElseIf WebCombo1.Text = ManifestDataHolder.GetString2(218543) Then
                Try
                    Dim statementNode As TreeGridNode = GetNodeByName(ManifestDataHolder.GetString2(112381), Nothing, EnumLookup.GetInt(335084) <> 0)
                    Dim totalNode As TreeGridNode = GetNodeByName(ManifestDataHolder.GetString2(296507), statementNode, EnumLookup.GetInt(335088) <> 0)
                    ' Here the label shows the single total node's two column values directly,
                    ' with no subtraction.
                    lbl_Message.Text = ManifestDataHolder.GetString2(296534) &
                        Val(totalNode.Cells(EnumLookup.GetInt(335092)).Value).ToString() &
                        ManifestDataHolder.GetString2(296379) &
                        Val(totalNode.Cells(EnumLookup.GetInt(335096)).Value).ToString()
                Catch ex As Exception
                    lbl_Message.Text = ""
                    Dim dr2 As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(296605))
                End Try
            End If

            ' Both checks are always evaluated because Or does not short-circuit. Highlighting
            ' uses the node's own Tag id.
            If IsSubScheduleNode(e) Or IsLinkedNode(e) Then
                Dim highlighted As Boolean = ApplyNodeHighlight(CInt(Val(e.Tag(EnumLookup.GetInt(335108)))))
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
