' Rebuilds ExportState.DebitTable as a five-column DataTable and adds one row for each check that
' trips on the form's tree-grid nodes, its _dataSet tables and dtRec. Which checks run depends on
' WebCombo1.Text and, in the other branch, on NatureOfReportStandaloneConsolidated. Each check
' finds a node with GetNodeByName and reads its cells through NodeAccessor.GetCells or node.Cells.
' It then looks that number up in a _dataSet table, compares two nodes' values, or sums a node's
' children. BuildReportRows returns True once the checks run to the end and False when an
' exception escapes them, keeping any rows already added.
Imports AdvancedDataGridView
Imports App

Partial Public Class frm_GenerateXml2011
    Inherits Form

    ''' <summary>
    ''' Replaces ExportState.DebitTable on every call, so rows from an earlier run are dropped
    ''' before any check runs. The outer Try covers column creation and the inner Try covers the
    ''' checks; the two failures reach different Return statements, but both return False.
    ''' </summary>
    Private Function BuildReportRows() As Boolean
        ExportState.DebitTable = New DataTable

        Try
            ' Every Rows.Add below passes five positional values, which DataTable maps to columns
            ' in the order they are added here. Reordering these five Add calls would shift each
            ' value into a different column; the fourth value is the number taken from a node.
            Dim idColumn As DataColumn = ExportState.DebitTable.Columns.Add(ManifestDataHolder.GetString2(12515), Type.GetType(ManifestDataHolder.GetString2(12530)))
            Dim valueColumn As DataColumn = ExportState.DebitTable.Columns.Add(ManifestDataHolder.GetString2(12557), Type.GetType(ManifestDataHolder.GetString2(12530)))
            Dim unitColumn As DataColumn = ExportState.DebitTable.Columns.Add(ManifestDataHolder.GetString2(573415), Type.GetType(ManifestDataHolder.GetString2(12530)))
            Dim contextColumn As DataColumn = ExportState.DebitTable.Columns.Add(ManifestDataHolder.GetString2(12589), Type.GetType(ManifestDataHolder.GetString2(12600)))
            Dim codeColumn As DataColumn = ExportState.DebitTable.Columns.Add(ManifestDataHolder.GetString2(12625), Type.GetType(ManifestDataHolder.GetString2(12530)))

            Try
                ' Called once, before the first GetNodeByName lookup in either branch.
                NavigateToDefaultNode()

                Dim node As TreeGridNode
                Dim otherNode As TreeGridNode

                ' Only this exact text selects the first set of checks; any other value of
                ' WebCombo1.Text, including empty, runs the Else branch.
                If WebCombo1.Text = ManifestDataHolder.GetString2(218543) Then

                    ' Lookup pattern repeated below: a filter is built as a fixed prefix plus the
                    ' node's number via Double.ToString. A row is added only when Select matches
                    ' nothing. For a cell holding 42.0 the filter ends in "42", since whole
                    ' Doubles print without a decimal part.
                    node = GetNodeByName(ManifestDataHolder.GetString2(328339), Nothing, ManifestDataHolder.GetString2(424462))
                    ' The number used in the filter and the number stored in the row are read
                    ' through two separate GetCells keys.
                    If _dataSet.Tables(ManifestKeyHolder.GetInt(597576)).Select(ManifestDataHolder.GetString2(636162) & CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(597588))).ToString()).Length = 0 Then
                        ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(636195), ManifestDataHolder.GetString2(399675), ManifestDataHolder.GetString2(328339), CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(597620))), ManifestDataHolder.GetString2(218516))
                    End If

                    node = GetNodeByName(ManifestDataHolder.GetString2(412914), Nothing, ManifestDataHolder.GetString2(636300))
                    If _dataSet.Tables(ManifestKeyHolder.GetInt(597628)).Select(ManifestDataHolder.GetString2(636162) & CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(597640))).ToString()).Length = 0 Then
                        ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(636389), ManifestDataHolder.GetString2(399675), ManifestDataHolder.GetString2(412914), CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(597672))), ManifestDataHolder.GetString2(636456))
                    End If

                    ' IIf evaluates both candidate strings before choosing one, and CStr turns its
                    ' Object result back into the name passed to GetNodeByName.
                    node = GetNodeByName(ManifestDataHolder.GetString2(636489), Nothing, CStr(IIf(TypeOfIncomeStatement = ManifestDataHolder.GetString2(76340), ManifestDataHolder.GetString2(112381), ManifestDataHolder.GetString2(112420))))
                    otherNode = GetNodeByName(ManifestDataHolder.GetString2(636489), Nothing, ManifestDataHolder.GetString2(636528))
                    ' Val reads only the leading numeric part of the cleaned text and gives 0 when
                    ' there is none. So "12abc" compares equal to "12", and a blank cell equals
                    ' "0". A row is added only when the two nodes differ.
                    If Val(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(597688)).Value)) <> Val(SessionState.Clean(otherNode.Cells(ManifestKeyHolder.GetInt(597692)).Value)) Then
                        ' The message joins AppSettings.DefaultDateFormat with otherNode's value
                        ' and then node's value. The fourth column also comes from otherNode, not
                        ' node.
                        ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(636593) & AppSettings.DefaultDateFormat & ManifestDataHolder.GetString2(636608) & Val(SessionState.Clean(otherNode.Cells(ManifestKeyHolder.GetInt(597724)).Value)) & ManifestDataHolder.GetString2(636798) & Val(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(597736)).Value)), ManifestDataHolder.GetString2(78622), ManifestDataHolder.GetString2(636839), CDbl(NodeAccessor.GetCells(otherNode)(ManifestKeyHolder.GetInt(597760))), ManifestDataHolder.GetString2(218543))
                    End If

                    ' Same node pair, compared at a second pair of cell keys; the message differs
                    ' from the one above only by using DefaultNumberFormat.
                    If Val(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(597768)).Value)) <> Val(SessionState.Clean(otherNode.Cells(ManifestKeyHolder.GetInt(597772)).Value)) Then
                        ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(636593) & AppSettings.DefaultNumberFormat & ManifestDataHolder.GetString2(636608) & Val(SessionState.Clean(otherNode.Cells(ManifestKeyHolder.GetInt(597804)).Value)) & ManifestDataHolder.GetString2(636798) & Val(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(597816)).Value)), ManifestDataHolder.GetString2(78622), ManifestDataHolder.GetString2(636839), CDbl(NodeAccessor.GetCells(otherNode)(ManifestKeyHolder.GetInt(597840))), ManifestDataHolder.GetString2(218543))
                    End If

                    ' Repeats the two comparisons above for another node name, again with the
                    ' shared third argument on otherNode, but with different message and code
                    ' strings.
                    node = GetNodeByName(ManifestDataHolder.GetString2(636894), Nothing, ManifestDataHolder.GetString2(636943))
                    otherNode = GetNodeByName(ManifestDataHolder.GetString2(636894), Nothing, ManifestDataHolder.GetString2(636528))
                    If Val(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(597848)).Value)) <> Val(SessionState.Clean(otherNode.Cells(ManifestKeyHolder.GetInt(597852)).Value)) Then
                        ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(636593) & AppSettings.DefaultDateFormat & ManifestDataHolder.GetString2(636972) & Val(SessionState.Clean(otherNode.Cells(ManifestKeyHolder.GetInt(597884)).Value)) & ManifestDataHolder.GetString2(636798) & Val(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(597896)).Value)), ManifestDataHolder.GetString2(78622), ManifestDataHolder.GetString2(637170), CDbl(NodeAccessor.GetCells(otherNode)(ManifestKeyHolder.GetInt(597920))), ManifestDataHolder.GetString2(218543))
                    End If

                    If Val(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(597928)).Value)) <> Val(SessionState.Clean(otherNode.Cells(ManifestKeyHolder.GetInt(597932)).Value)) Then
                        ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(636593) & AppSettings.DefaultNumberFormat & ManifestDataHolder.GetString2(636972) & Val(SessionState.Clean(otherNode.Cells(ManifestKeyHolder.GetInt(597964)).Value)) & ManifestDataHolder.GetString2(636798) & Val(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(597976)).Value)), ManifestDataHolder.GetString2(78622), ManifestDataHolder.GetString2(637170), CDbl(NodeAccessor.GetCells(otherNode)(ManifestKeyHolder.GetInt(598000))), ManifestDataHolder.GetString2(218543))
                    End If

                Else

                    ' Both nodes are found with the same third argument and differ only by name,
                    ' so the two comparisons below set cells of one node against the matching
                    ' cells of the other.
                    node = GetNodeByName(ManifestDataHolder.GetString2(296222), Nothing, ManifestDataHolder.GetString2(296165))
                    Dim balanceNode As TreeGridNode = GetNodeByName(ManifestDataHolder.GetString2(296251), Nothing, ManifestDataHolder.GetString2(296165))
                    ' Or is not short-circuiting, so all four CDbl calls run. A blank or
                    ' non-numeric cell makes CDbl throw, which ends every remaining check and
                    ' returns False. A row is added when either pair of cells is equal.
                    If CDbl(node.Cells(ManifestKeyHolder.GetInt(598012)).Value) = CDbl(balanceNode.Cells(ManifestKeyHolder.GetInt(598016)).Value) Or CDbl(node.Cells(ManifestKeyHolder.GetInt(598024)).Value) = CDbl(balanceNode.Cells(ManifestKeyHolder.GetInt(598028)).Value) Then
                        ' Unlike the other lookups, this one starts from a given CalendarTree node
                        ' with an empty third argument rather than from Nothing.
                        ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(637235), ManifestDataHolder.GetString2(78622), ManifestDataHolder.GetString2(296165), CDbl(NodeAccessor.GetCells(GetNodeByName(ManifestDataHolder.GetString2(296165), CalendarTree.Nodes(ManifestKeyHolder.GetInt(598056)), ""))(ManifestKeyHolder.GetInt(598068))), ManifestDataHolder.GetString2(218516))
                    End If

                    node = GetNodeByName(ManifestDataHolder.GetString2(328227), Nothing, ManifestDataHolder.GetString2(637286))
                    If _dataSet.Tables(ManifestKeyHolder.GetInt(598076)).Select(ManifestDataHolder.GetString2(636162) & CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(598088))).ToString()).Length = 0 Then
                        ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(637337), ManifestDataHolder.GetString2(399675), ManifestDataHolder.GetString2(328227), CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(598120))), ManifestDataHolder.GetString2(636456))
                    End If

                    node = GetNodeByName(ManifestDataHolder.GetString2(422588), Nothing, ManifestDataHolder.GetString2(455423))
                    If _dataSet.Tables(ManifestKeyHolder.GetInt(598128)).Select(ManifestDataHolder.GetString2(636162) & CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(598140))).ToString()).Length = 0 Then
                        ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(637416), ManifestDataHolder.GetString2(399675), ManifestDataHolder.GetString2(422588), CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(598172))), ManifestDataHolder.GetString2(218516))
                    End If

                    node = GetNodeByName(ManifestDataHolder.GetString2(445695), Nothing, ManifestDataHolder.GetString2(637521))
                    ' When HasFilledLeaf reports False, one row is added and the child totals
                    ' below are skipped.
                    If Not HasFilledLeaf(node) Then
                        ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(637580), ManifestDataHolder.GetString2(78622), ManifestDataHolder.GetString2(445695), CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(598208))), ManifestDataHolder.GetString2(218516))
                    Else
                        Dim firstTotal As Double = ManifestKeyHolder.GetConstant(598216)
                        Dim secondTotal As Double = ManifestKeyHolder.GetConstant(598224)
                        ' Only direct children are summed; grandchildren are not visited. A child
                        ' whose cleaned text is blank adds 0 through Val.
                        For Each child As TreeGridNode In node.Nodes
                            firstTotal += Val(SessionState.Clean(child.Cells(ManifestKeyHolder.GetInt(598232)).Value))
                            secondTotal += Val(SessionState.Clean(child.Cells(ManifestKeyHolder.GetInt(598236)).Value))
                        Next

                        ' Both totals are formatted with the same format string. A row is added
                        ' only when neither formatted total equals the compared string; And
                        ' evaluates both sides.
                        If firstTotal.ToString(ManifestDataHolder.GetString2(150096)) <> ManifestDataHolder.GetString2(637750) And secondTotal.ToString(ManifestDataHolder.GetString2(150096)) <> ManifestDataHolder.GetString2(637750) Then
                            ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(637763), ManifestDataHolder.GetString2(78622), ManifestDataHolder.GetString2(445695), CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(598284))), ManifestDataHolder.GetString2(218516))
                        End If
                    End If

                    Try
                        ' Initial value only; each qualifying dimension row overwrites it before
                        ' use.
                        Dim noteId As Integer = ManifestKeyHolder.GetInt(598292)
                        ' dtRec rows matching this filter are the candidates for the first block;
                        ' an empty result skips the block.
                        Dim dimensionRows As DataRow() = dtRec.Select(ManifestDataHolder.GetString2(637915))
                        If dimensionRows.Length > 0 Then
                            For Each dimensionRow As DataRow In dimensionRows
                                ' Both sides of Or are evaluated. A non-empty cleaned value in
                                ' this column alone is enough to qualify the row.
                                If Val(CStr(SessionState.Clean(dimensionRow(ManifestDataHolder.GetString2(634604))))) = ManifestKeyHolder.GetConstant(598304) Or CStr(SessionState.Clean(dimensionRow(ManifestDataHolder.GetString2(634604)))) <> "" Then
                                    noteId = CInt(Val(SessionState.Clean(_dataSet.Tables(ManifestKeyHolder.GetInt(598324)).Select(ManifestDataHolder.GetString2(638499))(0)(ManifestDataHolder.GetString2(26016)))))
                                    ' Exit For leaves the whole loop, not just this row. Because
                                    ' noteId is the same each time, once it is found in the named
                                    ' table no row of this block is reported, and control goes on
                                    ' to the next block.
                                    If _dataSet.Tables(ManifestDataHolder.GetString2(411377)).Select(ManifestDataHolder.GetString2(636162) & noteId).Length <> 0 Then
                                        Exit For
                                    End If
                                    ' The message wraps the dimension row's own column value
                                    ' between two fixed strings; noteId fills the numeric fourth
                                    ' column.
                                    ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(638560) & CStr(SessionState.Clean(dimensionRow(ManifestDataHolder.GetString2(45964)))) & ManifestDataHolder.GetString2(638579), ManifestDataHolder.GetString2(399675), ManifestDataHolder.GetString2(399735), noteId, ManifestDataHolder.GetString2(636456))
                                End If
                            Next
                        End If

                        dimensionRows = dtRec.Select(ManifestDataHolder.GetString2(638755))
                        If dimensionRows.Length > 0 Then
                            For Each dimensionRow As DataRow In dimensionRows
                                ' Unlike the first and third blocks, a row qualifies here only
                                ' when Val of the column differs from the stored constant. Blank
                                ' text counts as 0.
                                If Val(CStr(SessionState.Clean(dimensionRow(ManifestDataHolder.GetString2(634604))))) <> ManifestKeyHolder.GetConstant(598368) Then
                                    noteId = CInt(Val(SessionState.Clean(_dataSet.Tables(ManifestKeyHolder.GetInt(598376)).Select(ManifestDataHolder.GetString2(638885))(0)(ManifestDataHolder.GetString2(26016)))))
                                    If _dataSet.Tables(ManifestDataHolder.GetString2(411377)).Select(ManifestDataHolder.GetString2(636162) & noteId).Length <> 0 Then
                                        Exit For
                                    End If
                                    ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(638560) & CStr(SessionState.Clean(dimensionRow(ManifestDataHolder.GetString2(45964)))) & ManifestDataHolder.GetString2(638974), ManifestDataHolder.GetString2(399675), ManifestDataHolder.GetString2(323597), noteId, ManifestDataHolder.GetString2(636456))
                                End If
                            Next
                        End If

                        ' Third block: same qualifying test as the first block, with its own dtRec
                        ' filter, noteId lookup and message suffix.
                        dimensionRows = dtRec.Select(ManifestDataHolder.GetString2(639184))
                        If dimensionRows.Length > 0 Then
                            For Each dimensionRow As DataRow In dimensionRows
                                If Val(CStr(SessionState.Clean(dimensionRow(ManifestDataHolder.GetString2(634604))))) = ManifestKeyHolder.GetConstant(598420) Or CStr(SessionState.Clean(dimensionRow(ManifestDataHolder.GetString2(634604)))) <> "" Then
                                    noteId = CInt(Val(SessionState.Clean(_dataSet.Tables(ManifestKeyHolder.GetInt(598440)).Select(ManifestDataHolder.GetString2(639704))(0)(ManifestDataHolder.GetString2(26016)))))
                                    If _dataSet.Tables(ManifestDataHolder.GetString2(411377)).Select(ManifestDataHolder.GetString2(636162) & noteId).Length <> 0 Then
                                        Exit For
                                    End If
                                    ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(638560) & CStr(SessionState.Clean(dimensionRow(ManifestDataHolder.GetString2(45964)))) & ManifestDataHolder.GetString2(639787), ManifestDataHolder.GetString2(399675), ManifestDataHolder.GetString2(410154), noteId, ManifestDataHolder.GetString2(636456))
                                End If
                            Next
                        End If

                        ' Fourth block: same "differs from constant" test as the second block,
                        ' with its own filter and message suffix.
                        dimensionRows = dtRec.Select(ManifestDataHolder.GetString2(639989))
                        If dimensionRows.Length > 0 Then
                            For Each dimensionRow As DataRow In dimensionRows
                                If Val(CStr(SessionState.Clean(dimensionRow(ManifestDataHolder.GetString2(634604))))) <> ManifestKeyHolder.GetConstant(598484) Then
                                    noteId = CInt(Val(SessionState.Clean(_dataSet.Tables(ManifestKeyHolder.GetInt(598492)).Select(ManifestDataHolder.GetString2(640054))(0)(ManifestDataHolder.GetString2(26016)))))
                                    If _dataSet.Tables(ManifestDataHolder.GetString2(411377)).Select(ManifestDataHolder.GetString2(636162) & noteId).Length <> 0 Then
                                        Exit For
                                    End If
                                    ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(638560) & CStr(SessionState.Clean(dimensionRow(ManifestDataHolder.GetString2(45964)))) & ManifestDataHolder.GetString2(640143), ManifestDataHolder.GetString2(399675), ManifestDataHolder.GetString2(410219), noteId, ManifestDataHolder.GetString2(636456))
                                End If
                            Next
                        End If

                    Catch ex As Exception
                    End Try

                    ' These five lookups run only when the report nature equals this one string
                    ' and only in the Else branch. They run even if a dimension block above
                    ' failed.
                    If NatureOfReportStandaloneConsolidated = ManifestDataHolder.GetString2(107292) Then

                        node = GetNodeByName(ManifestDataHolder.GetString2(640347), Nothing, ManifestDataHolder.GetString2(424620))
                        If _dataSet.Tables(ManifestKeyHolder.GetInt(598532)).Select(ManifestDataHolder.GetString2(43199) & CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(598544))).ToString()).Length = 0 Then
                            ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(640438), ManifestDataHolder.GetString2(423985), ManifestDataHolder.GetString2(640347), CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(598576))), ManifestDataHolder.GetString2(636456))
                        End If

                        node = GetNodeByName(ManifestDataHolder.GetString2(323449), Nothing, ManifestDataHolder.GetString2(424620))
                        If _dataSet.Tables(ManifestKeyHolder.GetInt(598584)).Select(ManifestDataHolder.GetString2(636162) & CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(598596))).ToString()).Length = 0 Then
                            ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(640568), ManifestDataHolder.GetString2(399675), ManifestDataHolder.GetString2(323449), CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(598628))), ManifestDataHolder.GetString2(636456))
                        End If

                        node = GetNodeByName(ManifestDataHolder.GetString2(323522), Nothing, ManifestDataHolder.GetString2(424547))
                        If _dataSet.Tables(ManifestKeyHolder.GetInt(598636)).Select(ManifestDataHolder.GetString2(636162) & CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(598648))).ToString()).Length = 0 Then
                            ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(640677), ManifestDataHolder.GetString2(399675), ManifestDataHolder.GetString2(323522), CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(598680))), ManifestDataHolder.GetString2(636456))
                        End If

                        node = GetNodeByName(ManifestDataHolder.GetString2(640788), Nothing, ManifestDataHolder.GetString2(637286))
                        If _dataSet.Tables(ManifestKeyHolder.GetInt(598688)).Select(ManifestDataHolder.GetString2(43199) & CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(598700))).ToString()).Length = 0 Then
                            ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(640863), ManifestDataHolder.GetString2(423985), ManifestDataHolder.GetString2(640788), CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(598732))), ManifestDataHolder.GetString2(636456))
                        End If

                        node = GetNodeByName(ManifestDataHolder.GetString2(640972), Nothing, ManifestDataHolder.GetString2(641057))
                        If _dataSet.Tables(ManifestKeyHolder.GetInt(598740)).Select(ManifestDataHolder.GetString2(43199) & CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(598752))).ToString()).Length = 0 Then
                            ExportState.DebitTable.Rows.Add(ManifestDataHolder.GetString2(641148), ManifestDataHolder.GetString2(423985), ManifestDataHolder.GetString2(641057), CDbl(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(598784))), ManifestDataHolder.GetString2(636456))
                        End If

                    End If
                End If

                Return True

            Catch ex As Exception
                ' Any exception during the checks ends them here. DebitTable keeps the rows added
                ' before the failure.
                Return False
            End Try

        Catch ex As Exception
        End Try

        ' Reached only when the outer Catch absorbed an exception thrown while the columns were
        ' being added.
        Return False
    End Function
End Class
