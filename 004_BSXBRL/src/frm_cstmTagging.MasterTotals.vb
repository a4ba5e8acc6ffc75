' Recomputes two running totals for a tree grid node from its direct children, then writes them to
' the grid, to dt_SaveData and to _workTable. UpdateNodeTotals adds or subtracts two cells of each
' child, depending on a marker value in that child. It then takes one of two paths: it rewrites
' the node itself and recurses to its parent, or it pushes the same totals into other nodes found
' through a model table lookup. On both paths, the earlier rows in dt_SaveData are deleted and
' AcceptChanges is called before any replacement rows are added. _workTable gains a row for a
' cell-and-format pair only when none exists yet.
Imports BSXBRL.clsEdgWebAPI
Imports DevExpress.XtraRichEdit
Imports Newtonsoft.Json
Imports DevExpress.XtraRichEdit.API.Native
Imports System.Text
Imports System.Web
Imports System.Security.Cryptography
Imports BSXBRL.clsEdgWebAPIKbrl
Imports App

Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the direct children in e.Nodes are read, so deeper levels contribute only through
    ''' totals already stored in a child's cells.
    ''' </summary>
    Private Sub UpdateNodeTotals(e As AdvancedDataGridView.TreeGridNode)
        ' Both accumulators start from a configured constant rather than zero, so each final total
        ' is that start value plus the signed sum of the matched children.
        Dim sDrCt As Double = ManifestKeyHolder.GetConstant(260036)
        Dim sCrCt As Double = ManifestKeyHolder.GetConstant(260044)
        Dim ismaster As Boolean = ManifestKeyHolder.GetInt(260052) <> 0

        ' For example, one child has the adding marker with cells 100 and 0, and another has the
        ' subtracting marker with 30 and 0. Then sDrCt ends at its start value plus 70, and sCrCt
        ' ends at its start value. Children that match neither marker are ignored.
        For Each node1 As AdvancedDataGridView.TreeGridNode In e.Nodes
            If NumberConverter.Format(SessionState.Clean(NodeAccessor.GetCells(node1)(ManifestKeyHolder.GetInt(260064)))) = ManifestKeyHolder.GetConstant(260068) Then
                sDrCt += NumberConverter.Format(SessionState.Clean(node1.Cells(ManifestKeyHolder.GetInt(260076)).Value))
                sCrCt += NumberConverter.Format(SessionState.Clean(node1.Cells(ManifestKeyHolder.GetInt(260080)).Value))
                ' Every matched child overwrites ismaster, so after the loop it reflects the last
                ' matched child, or the initial flag if no child matched.
                ismaster = ManifestKeyHolder.GetInt(260084) <> 0
            ElseIf NumberConverter.Format(SessionState.Clean(NodeAccessor.GetCells(node1)(ManifestKeyHolder.GetInt(260096)))) = ManifestKeyHolder.GetConstant(260100) Then
                sDrCt -= NumberConverter.Format(SessionState.Clean(node1.Cells(ManifestKeyHolder.GetInt(260108)).Value))
                sCrCt -= NumberConverter.Format(SessionState.Clean(node1.Cells(ManifestKeyHolder.GetInt(260112)).Value))
                ismaster = ManifestKeyHolder.GetInt(260116) <> 0
            End If

        Next
        If ismaster Then
            ' When the node's normalized key contains the lookup text, the node itself receives
            ' the totals and the change is carried up to its parent. Otherwise the totals are
            ' copied to related nodes found in the model table.
            If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(NodeAccessor.GetCells(e)(ManifestKeyHolder.GetInt(260128)))), ManifestDataHolder.GetString2(158472)) Then
                ' Or does not short-circuit, so both comparisons always run. Each one compares a
                ' total with a configured constant, then compares the 1 or 0 result with a
                ' configured flag.
                Dim calcError As Boolean = (If(sDrCt = ManifestKeyHolder.GetConstant(260132), 1, 0) = ManifestKeyHolder.GetInt(260140)) Or (If(sCrCt = ManifestKeyHolder.GetConstant(260144), 1, 0) = ManifestKeyHolder.GetInt(260152))
                ' Totals are written when calcError is set, or when dt_SaveData holds more rows
                ' for this node's cell than the configured count. Otherwise the cells are blanked
                ' and the saved rows are dropped.
                If calcError Or dt_SaveData.Select(ManifestDataHolder.GetString2(13509) & SessionState.ToFieldText(NodeAccessor.GetCells(e)(ManifestKeyHolder.GetInt(260164))) & ManifestDataHolder.GetString2(12688)).Length > ManifestKeyHolder.GetInt(260168) Then
                    e.Cells(ManifestKeyHolder.GetInt(260172)).Value = sDrCt
                    e.Cells(ManifestKeyHolder.GetInt(260176)).Value = sCrCt

                    ' A row for this node and the date format is added only when none matches, so
                    ' repeated recalculation never duplicates it.
                    If _workTable.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(e)(ManifestKeyHolder.GetInt(260188))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultDateFormat).Length = 0 Then
                        _workTable.Rows.Add("", NodeAccessor.GetCells(e)(ManifestKeyHolder.GetInt(260212)), "", "", AppSettings.DefaultDateFormat)
                    End If
                    ' Select returns an array snapshot, so deleting rows inside the loop does not
                    ' disturb the iteration.
                    For Each xrow As DataRow In dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(e)(ManifestKeyHolder.GetInt(260236))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultDateFormat)
                        xrow.Delete()
                    Next

                    If _workTable.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(e)(ManifestKeyHolder.GetInt(260256))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultNumberFormat).Length = 0 Then
                        _workTable.Rows.Add("", NodeAccessor.GetCells(e)(ManifestKeyHolder.GetInt(260280)), "", "", AppSettings.DefaultNumberFormat)
                    End If
                    For Each xrow As DataRow In dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(e)(ManifestKeyHolder.GetInt(260304))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultNumberFormat)
                        xrow.Delete()
                    Next

                    ' The deletions are persisted before the replacement rows are added.
                    ' Reordering these steps changes what AcceptChanges receives.
                    TableChangesAccepter.AcceptChanges(dt_SaveData)

                    ' sDrCt is stored with DefaultDateFormat and sCrCt with DefaultNumberFormat.
                    ' These match the two format filters used for the deletions above, so the next
                    ' call finds and replaces exactly these rows.
                    dt_SaveData.Rows.Add("", NodeAccessor.GetCells(e)(ManifestKeyHolder.GetInt(260336)), "", "", sDrCt, AppSettings.DefaultDateFormat)

                    dt_SaveData.Rows.Add("", NodeAccessor.GetCells(e)(ManifestKeyHolder.GetInt(260376)), "", "", sCrCt, AppSettings.DefaultNumberFormat)

                Else
                    ' Blanking clears the displayed totals, and the matching rows are still
                    ' removed from dt_SaveData, so no stale totals remain saved for this node.
                    e.Cells(ManifestKeyHolder.GetInt(260396)).Value = ""
                    e.Cells(ManifestKeyHolder.GetInt(260400)).Value = ""

                    If _workTable.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(e)(ManifestKeyHolder.GetInt(260412))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultDateFormat).Length = 0 Then
                        _workTable.Rows.Add("", NodeAccessor.GetCells(e)(ManifestKeyHolder.GetInt(260436)), "", "", AppSettings.DefaultDateFormat)
                    End If
                    For Each xrow As DataRow In dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(e)(ManifestKeyHolder.GetInt(260460))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultDateFormat)
                        xrow.Delete()
                    Next

                    If _workTable.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(e)(ManifestKeyHolder.GetInt(260480))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultNumberFormat).Length = 0 Then
                        _workTable.Rows.Add("", NodeAccessor.GetCells(e)(ManifestKeyHolder.GetInt(260504)), "", "", AppSettings.DefaultNumberFormat)
                    End If
                    For Each xrow As DataRow In dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(e)(ManifestKeyHolder.GetInt(260528))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultNumberFormat)
                        xrow.Delete()
                    Next
                End If
                ' Runs after both the write and the blank path. It commits the deletions made on
                ' the blank path and the rows added on the write path.
                TableChangesAccepter.AcceptChanges(dt_SaveData)

                ' Recalculates the parent from its children, which now include this node's updated
                ' cells. The change ripples up the tree while each ancestor passes the same master
                ' and key tests; an ancestor that fails the key test falls through to the
                ' model-table path instead.
                UpdateNodeTotals(e.Parent)

                ' Keeps the model-table path below from also running for this node.
                Exit Sub
            End If

            ' Reached only when the node is master but its key lacks the lookup text. strKey is
            ' combined with one of the node's cells to build the model-table filter.
            Dim strKey As String = GetSecondaryLabel(e)
            ' Nodes whose cell matches the configured text are skipped entirely and nothing is
            ' written.
            If Not ConditionalEqualityChecker.IsMatch(e.Cells(ManifestKeyHolder.GetInt(260540)).Value, ManifestDataHolder.GetString2(361634), ManifestKeyHolder.GetInt(260544) <> 0) Then
                For Each drow As DataRow In ModelDataSet.Tables(ManifestDataHolder.GetString2(20559)).Select(StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(StringJoiner2.Join(ManifestDataHolder.GetString2(28257), e.Cells(ManifestKeyHolder.GetInt(260548)).Value), ManifestDataHolder.GetString2(360137)), SessionState.ToStr(strKey)), ManifestDataHolder.GetString2(12688))))
                    ' Each model row names a target node through an integer column and a text
                    ' column. Rows that ResolveNode cannot map to a grid node are skipped.
                    Dim node2 As AdvancedDataGridView.TreeGridNode = ResolveNode(IntConverter.ToInteger(drow(ManifestDataHolder.GetString2(26016))), StringConverter.ToText(drow(ManifestDataHolder.GetString2(21113))))
                    If node2 IsNot Nothing Then
                        ' Same test and write-or-blank logic as for the node itself, but it uses
                        ' node2's own cells in every filter and makes no recursive call upward.
                        Dim calcError As Boolean = (If(sDrCt = ManifestKeyHolder.GetConstant(260556), 1, 0) = ManifestKeyHolder.GetInt(260564)) Or (If(sCrCt = ManifestKeyHolder.GetConstant(260568), 1, 0) = ManifestKeyHolder.GetInt(260576))
                        If calcError Or dt_SaveData.Select(ManifestDataHolder.GetString2(13509) & SessionState.ToFieldText(NodeAccessor.GetCells(node2)(ManifestKeyHolder.GetInt(260588))) & ManifestDataHolder.GetString2(12688)).Length > ManifestKeyHolder.GetInt(260592) Then
                            node2.Cells(ManifestKeyHolder.GetInt(260596)).Value = sDrCt
                            node2.Cells(ManifestKeyHolder.GetInt(260600)).Value = sCrCt

                            If _workTable.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node2)(ManifestKeyHolder.GetInt(260612))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultDateFormat).Length = 0 Then
                                _workTable.Rows.Add("", NodeAccessor.GetCells(node2)(ManifestKeyHolder.GetInt(260636)), "", "", AppSettings.DefaultDateFormat)
                            End If
                            For Each xrow As DataRow In dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node2)(ManifestKeyHolder.GetInt(260660))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultDateFormat)
                                xrow.Delete()
                            Next

                            If _workTable.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node2)(ManifestKeyHolder.GetInt(260680))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultNumberFormat).Length = 0 Then
                                _workTable.Rows.Add("", NodeAccessor.GetCells(node2)(ManifestKeyHolder.GetInt(260704)), "", "", AppSettings.DefaultNumberFormat)
                            End If
                            For Each xrow As DataRow In dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node2)(ManifestKeyHolder.GetInt(260728))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultNumberFormat)
                                xrow.Delete()
                            Next

                            TableChangesAccepter.AcceptChanges(dt_SaveData)

                            dt_SaveData.Rows.Add("", NodeAccessor.GetCells(node2)(ManifestKeyHolder.GetInt(260760)), "", "", sDrCt, AppSettings.DefaultDateFormat)

                            dt_SaveData.Rows.Add("", NodeAccessor.GetCells(node2)(ManifestKeyHolder.GetInt(260800)), "", "", sCrCt, AppSettings.DefaultNumberFormat)

                        Else
                            node2.Cells(ManifestKeyHolder.GetInt(260820)).Value = ""
                            node2.Cells(ManifestKeyHolder.GetInt(260824)).Value = ""

                            If _workTable.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node2)(ManifestKeyHolder.GetInt(260836))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultDateFormat).Length = 0 Then
                                _workTable.Rows.Add("", NodeAccessor.GetCells(node2)(ManifestKeyHolder.GetInt(260860)), "", "", AppSettings.DefaultDateFormat)
                            End If
                            For Each xrow As DataRow In dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node2)(ManifestKeyHolder.GetInt(260884))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultDateFormat)
                                xrow.Delete()
                            Next

                            If _workTable.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node2)(ManifestKeyHolder.GetInt(260904))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultNumberFormat).Length = 0 Then
                                _workTable.Rows.Add("", NodeAccessor.GetCells(node2)(ManifestKeyHolder.GetInt(260928)), "", "", AppSettings.DefaultNumberFormat)
                            End If
                            For Each xrow As DataRow In dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node2)(ManifestKeyHolder.GetInt(260952))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultNumberFormat)
                                xrow.Delete()
                            Next
                        End If
                        ' Commits node2's deletions and additions before the taxonomy refresh and
                        ' the next model row.
                        TableChangesAccepter.AcceptChanges(dt_SaveData)

                        ' When the taxonomy lookup for node2's cell returns non-empty text, one
                        ' configured cell is passed to RefreshTaxonomyRow; otherwise another
                        ' configured cell is passed.
                        If App.StringComparer.CompareString(StringConverter2.AsString(LookupTaxonomyField(StringConverter.ToText(NodeAccessor.GetCells(node2)(ManifestKeyHolder.GetInt(260972))))), "", ManifestKeyHolder.GetInt(260976) <> 0) <> 0 Then
                            RefreshTaxonomyRow(ValueTextConverter.Convert(NodeAccessor.GetCells(node2)(ManifestKeyHolder.GetInt(260988))))
                        Else
                            RefreshTaxonomyRow(ValueTextConverter.Convert(NodeAccessor.GetCells(node2)(ManifestKeyHolder.GetInt(261000))))
                        End If
                    End If

                Next
            End If
        End If

    End Sub
End Class
