' Recomputes rolled-up totals in the tree grid after the value behind one numeric key changes,
' then carries each new total up the hierarchy. Starting from key e, RefreshGroupTotals finds the
' matching export row and looks up dependent nodes through two other tables of the export data
' set. For each dependent node it sums its children's three value cells, each multiplied by a
' factor column. Results go to the node's cells, to _sourceTable and to dt_SaveData, whose earlier
' rows for the node are removed first. Each updated node is then passed to
' RecalculateTaxonomyTotals or back into this method with its own key, so totals keep rising until
' a lookup finds no rows.
Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_Excel
    Inherits Form

    ''' <summary>
    ''' Takes the numeric key e of the changed item and returns nothing. The outer Catch discards
    ''' every exception, so a failed lookup simply leaves the remaining totals as they were. The
    ''' method reads and writes dt_taxonomy, dt_SaveData and _sourceTable, which it shares with the
    ''' rest of the form.
    ''' </summary>
    Private Sub RefreshGroupTotals(ByVal e As Double)
        ' These locals are declared outside the Try so both phases can share them. Phase two
        ' overwrites sID_main, sID_sub and sName_one for each child, but only after their first
        ' values have been used in its group filter.
        Dim sID_main As String = ""
        Dim sID_sub As String = ""
        Dim sName_one As String = ""
        Dim sGroup_main As String = ""
        Dim sGroup_sub As String = ""
        Dim sFollow_main As String = ""
        Dim sGroupKey As String = ""
        Try

            ' The same Select runs twice: once to test for a match and once to take the first row.
            ' When no row matches e, nothing at all happens.
            If TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(46450) & DoubleFormatter.Format(e)).Length > 0 Then

                Dim dr As DataRow = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(46450) & DoubleFormatter.Format(e))(0)
                Dim sKey As String = StringConverter.ToText(dr.Item(ManifestDataHolder.GetString2(21130)))
                sID_main = StringConverter.ToText(dr.Item(ManifestDataHolder.GetString2(27604)))
                Dim sValue As String = SessionState.Clean(dr.Item(ManifestDataHolder.GetString2(128399)))
                sID_sub = StringConverter.ToText(dr.Item(ManifestDataHolder.GetString2(28060)))

                Try
                    ' The name comes from dt_taxonomy rather than from the export row. If no
                    ' taxonomy row matches e, the indexer throws and the empty Catch leaves
                    ' sName_one as "". The filters below are then built with an empty name.
                    sName_one = StringConverter.ToText(dt_taxonomy.Select(ManifestDataHolder.GetString2(360174) & DoubleFormatter.Format(e))(0).Item(ManifestDataHolder.GetString2(21113)))
                Catch ex As Exception
                End Try
                ' sFilter is the normalized name plus a fixed suffix. It goes into the loop's
                ' filter through SessionState.ToFilterText, while sName_one goes in through
                ' SessionState.ToStr.
                Dim sFilter As String = NormalizeCode(sName_one) & ManifestDataHolder.GetString2(359735)

                ' The outer test uses only the name condition, while the loop below also adds the
                ' sFilter condition. So the test can pass while the loop still visits no rows.
                If TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(307736)).Select(ManifestDataHolder.GetString2(359714) & SessionState.ToStr(sName_one) & ManifestDataHolder.GetString2(12688)).Length > 0 Then
                    For Each drFollow As DataRow In TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(307736)).Select(ManifestDataHolder.GetString2(359714) & SessionState.ToStr(sName_one) & ManifestDataHolder.GetString2(360183) & SessionState.ToFilterText(sFilter) & ManifestDataHolder.GetString2(360228))
                        sFollow_main = StringConverter.ToText(drFollow.Item(ManifestDataHolder.GetString2(157765)))
                        ' Each matching row names a parent node by path. When FindNodeByPath finds
                        ' no node, the row is skipped: no totals are written and no recursion
                        ' happens for it.
                        Dim node_main As TreeGridNode = FindNodeByPath(sFollow_main)

                        ' One Decimal sum is kept per value column. bFoundError_main3 records
                        ' whether any child carries data even when every sum is zero.
                        Dim dPrice_main3 As Decimal = 0
                        Dim dPrice_PrePeriod_main3 As Decimal = 0
                        Dim dTotalPrice_main3 As Decimal = 0

                        Dim bFoundError_main3 As Boolean = False
                        If node_main IsNot Nothing Then
                            ' The children are the rows of the same table whose parent column
                            ' equals sFollow_main. Each child is located in the grid by path, and
                            ' a child with no node adds nothing.
                            For Each dr_tag3 As DataRow In TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(307736)).Select(ManifestDataHolder.GetString2(360027) & SessionState.ToStr(sFollow_main) & ManifestDataHolder.GetString2(12688))
                                Dim find_node_main3 As TreeGridNode = FindNodeByPath(StringConverter.ToText(dr_tag3.Item(ManifestDataHolder.GetString2(21113))))
                                If find_node_main3 IsNot Nothing Then
                                    Try
                                        ' Each sum adds factor times cell value. For two children
                                        ' with factors 1 and -1 and first value cells 100 and 40,
                                        ' dPrice_main3 becomes 1*100 + (-1)*40 = 60. An exception
                                        ' here skips the rest of that child's contribution,
                                        ' including the flag check below.
                                        dPrice_main3 = dPrice_main3 + CDec(NumberConverter.Format(SessionState.Clean(dr_tag3.Item(ManifestDataHolder.GetString2(219702)))) * NumberConverter.Format(SessionState.Clean(find_node_main3.Cells(ManifestKeyHolder.GetInt(209552)).Value)))
                                        dPrice_PrePeriod_main3 = dPrice_PrePeriod_main3 + CDec(NumberConverter.Format(SessionState.Clean(dr_tag3.Item(ManifestDataHolder.GetString2(219702)))) * NumberConverter.Format(SessionState.Clean(find_node_main3.Cells(ManifestKeyHolder.GetInt(209556)).Value)))
                                        dTotalPrice_main3 = dTotalPrice_main3 + CDec(NumberConverter.Format(SessionState.Clean(dr_tag3.Item(ManifestDataHolder.GetString2(219702)))) * NumberConverter.Format(SessionState.Clean(find_node_main3.Cells(ManifestKeyHolder.GetInt(209560)).Value)))
                                        ' A child counts as carrying data if dt_SaveData already
                                        ' holds a row for its key cell, or if any of three other
                                        ' cells is non-empty. This way, a parent whose children
                                        ' really total zero shows 0 instead of blank.
                                        If dt_SaveData.Select(ManifestDataHolder.GetString2(13509) & SessionState.ToFilterText(NodeAccessor.GetCells(find_node_main3)(ManifestKeyHolder.GetInt(209572))) & ManifestDataHolder.GetString2(12688)).Length > 0 _
                                            Or StringConverter2.AsString(SessionState.Clean(find_node_main3.Cells(ManifestKeyHolder.GetInt(209580)).Value)) <> "" _
                                            Or StringConverter2.AsString(SessionState.Clean(find_node_main3.Cells(ManifestKeyHolder.GetInt(209592)).Value)) <> "" _
                                            Or StringConverter2.AsString(SessionState.Clean(find_node_main3.Cells(ManifestKeyHolder.GetInt(209604)).Value)) <> "" Then
                                            bFoundError_main3 = True
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End If
                            Next
                            ' If any sum is non-zero or a child carried data, the parent gets
                            ' formatted totals and fresh saved rows. Otherwise its cells are
                            ' blanked and its saved rows are only removed.
                            If dPrice_main3 <> 0D _
                                Or dPrice_PrePeriod_main3 <> 0D _
                                Or dTotalPrice_main3 <> 0D _
                                Or bFoundError_main3 Then
                                node_main.Cells(ManifestKeyHolder.GetInt(209636)).Value = CellValueFormatter.ToCellValue(dPrice_main3)
                                node_main.Cells(ManifestKeyHolder.GetInt(209640)).Value = CellValueFormatter.ToCellValue(dPrice_PrePeriod_main3)
                                node_main.Cells(ManifestKeyHolder.GetInt(209644)).Value = CellValueFormatter.ToCellValue(dTotalPrice_main3)

                                ' One row per value column is appended to _sourceTable, holding
                                ' the node's key cell and a default format setting. The order
                                ' matches the three sums written just above.
                                _sourceTable.Rows.Add("", NodeAccessor.GetCells(node_main)(ManifestKeyHolder.GetInt(209668)), "", "", AppSettings.DefaultDateFormat)
                                _sourceTable.Rows.Add("", NodeAccessor.GetCells(node_main)(ManifestKeyHolder.GetInt(209704)), "", "", AppSettings.DefaultNumberFormat)
                                _sourceTable.Rows.Add("", NodeAccessor.GetCells(node_main)(ManifestKeyHolder.GetInt(209740)), "", "", AppSettings.DefaultCurrencyFormat)

                                ' The dt_SaveData rows this filter selects are removed and
                                ' committed before the new rows are added. A repeated refresh
                                ' therefore replaces those rows instead of adding more beside
                                ' them.
                                For Each del_dr As DataRow In dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node_main)(ManifestKeyHolder.GetInt(209764))) & ManifestDataHolder.GetString2(12688))
                                    RowDeleter.RemoveRow(del_dr)
                                Next
                                TableChangesAccepter.AcceptChanges(dt_SaveData)
                                ' These rows stay unsaved until the AcceptChanges call after the If
                                ' block.
                                dt_SaveData.Rows.Add("", NodeAccessor.GetCells(node_main)(ManifestKeyHolder.GetInt(209796)), "", "", dPrice_main3, AppSettings.DefaultDateFormat)
                                ' Unlike the _sourceTable rows, dt_SaveData rows carry the Decimal
                                ' sum in an extra column ahead of the format setting.
                                dt_SaveData.Rows.Add("", NodeAccessor.GetCells(node_main)(ManifestKeyHolder.GetInt(209836)), "", "", dPrice_PrePeriod_main3, AppSettings.DefaultNumberFormat)
                                dt_SaveData.Rows.Add("", NodeAccessor.GetCells(node_main)(ManifestKeyHolder.GetInt(209876)), "", "", dTotalPrice_main3, AppSettings.DefaultCurrencyFormat)
                            Else
                                ' With nothing to show, the cells become empty strings rather than
                                ' zero. _sourceTable still receives its three rows, so the node is
                                ' listed either way.
                                node_main.Cells(ManifestKeyHolder.GetInt(209896)).Value = ""
                                node_main.Cells(ManifestKeyHolder.GetInt(209900)).Value = ""
                                node_main.Cells(ManifestKeyHolder.GetInt(209904)).Value = ""

                                _sourceTable.Rows.Add("", NodeAccessor.GetCells(node_main)(ManifestKeyHolder.GetInt(209928)), "", "", AppSettings.DefaultDateFormat)
                                _sourceTable.Rows.Add("", NodeAccessor.GetCells(node_main)(ManifestKeyHolder.GetInt(209964)), "", "", AppSettings.DefaultNumberFormat)
                                _sourceTable.Rows.Add("", NodeAccessor.GetCells(node_main)(ManifestKeyHolder.GetInt(210000)), "", "", AppSettings.DefaultCurrencyFormat)

                                For Each del_dr As DataRow In dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node_main)(ManifestKeyHolder.GetInt(210024))) & ManifestDataHolder.GetString2(12688))
                                    RowDeleter.RemoveRow(del_dr)
                                Next

                            End If
                            ' This commit covers whichever branch ran: the rows added above, or
                            ' the removals of the Else branch.
                            TableChangesAccepter.AcceptChanges(dt_SaveData)
                            Try
                                ' The node's key cell is normalized and tested for a fixed marker.
                                ' Only matching nodes first have their parent's totals rebuilt
                                ' through UpdateNodeTotals before the change is passed on.
                                If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(NodeAccessor.GetCells(node_main)(ManifestKeyHolder.GetInt(210044)))), ManifestDataHolder.GetString2(158472)) Then
                                    UpdateNodeTotals(node_main.Parent)
                                    ' A node whose key resolves to a taxonomy value continues
                                    ' through RecalculateTaxonomyTotals. Any other node re-enters
                                    ' RefreshGroupTotals with its own numeric key, which is how a
                                    ' change climbs several levels. The climb ends when a lookup
                                    ' finds no rows or an exception ends it.
                                    If GetTaxonomyValue(StringConverter.ToText(NodeAccessor.GetCells(node_main)(ManifestKeyHolder.GetInt(210056)))) <> "" Then
                                        RecalculateTaxonomyTotals(StringConverter.ToText(NodeAccessor.GetCells(node_main)(ManifestKeyHolder.GetInt(210072))))
                                    Else
                                        RefreshGroupTotals(ValueTextConverter.ToDouble(NodeAccessor.GetCells(node_main)(ManifestKeyHolder.GetInt(210084))))
                                    End If

                                Else
                                    If GetTaxonomyValue(StringConverter.ToText(NodeAccessor.GetCells(node_main)(ManifestKeyHolder.GetInt(210096)))) <> "" Then
                                        RecalculateTaxonomyTotals(StringConverter.ToText(NodeAccessor.GetCells(node_main)(ManifestKeyHolder.GetInt(210112))))
                                    Else
                                        RefreshGroupTotals(ValueTextConverter.ToDouble(NodeAccessor.GetCells(node_main)(ManifestKeyHolder.GetInt(210124))))
                                    End If

                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    Next
                End If

                ' Phase two runs whatever phase one did. It uses sID_main and sID_sub from the
                ' first row to find a group row in a second table.
                If TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(82950)).Select(ManifestDataHolder.GetString2(360259) & SessionState.ToStr(sID_main) & ManifestDataHolder.GetString2(360137) & SessionState.ToStr(sID_sub) & ManifestDataHolder.GetString2(12688)).Length > 0 Then
                    Dim cdr As DataRow = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(82950)).Select(ManifestDataHolder.GetString2(360259) & SessionState.ToStr(sID_main) & ManifestDataHolder.GetString2(360137) & SessionState.ToStr(sID_sub) & ManifestDataHolder.GetString2(12688))(0)
                    Dim sCode As String = StringConverter.ToText(cdr.Item(ManifestDataHolder.GetString2(27604)))
                    sGroup_main = SessionState.Clean(cdr.Item(ManifestDataHolder.GetString2(128399)))
                    sGroup_sub = StringConverter.ToText(cdr.Item(ManifestDataHolder.GetString2(28060)))
                    ' sGroupKey selects the group's member rows. sGroup_main and sGroup_sub later
                    ' pick the target rows that receive the group's totals.
                    sGroupKey = SessionState.Clean(cdr.Item(ManifestDataHolder.GetString2(128536)))

                    Dim dPrice_Main As Decimal = 0
                    Dim dPrice_PrePeriod_Main As Decimal = 0
                    Dim dTotalPrice_Main As Decimal = 0
                    Dim bFoundError As Boolean = False
                    ' alDone holds the child keys already seen, so a key that appears in several
                    ' group rows is counted once, using the factor of its first row.
                    Dim alDone As New ArrayList

                    For Each dr2 As DataRow In TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(82950)).Select(ManifestDataHolder.GetString2(26021) & sGroupKey)
                        ' Each group row is turned into a child key by passing its two identifier
                        ' columns to LookupValue. The group row supplies the factor and the
                        ' child's node supplies the values.
                        Dim dKey As Double = ValueTextConverter.ToDouble(LookupValue(StringConverter.ToText(dr2.Item(ManifestDataHolder.GetString2(27604))), StringConverter.ToText(dr2.Item(ManifestDataHolder.GetString2(28060))), "", ""))
                        If Not alDone.Contains(dKey) Then
                            alDone.Add(dKey)
                            ' Keys equal to a fixed constant are skipped. They are still added to
                            ' alDone first, so later rows with that key are skipped as well.
                            If dKey <> ManifestKeyHolder.GetConstant(210196) Then
                                ' Only the first export row for dKey is used. If there is none,
                                ' the indexer throws and the outer Catch ends the whole refresh,
                                ' including the target updates below.
                                Dim drNote As DataRow = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(46450) & DoubleFormatter.Format(dKey))(0)
                                sID_main = StringConverter.ToText(drNote.Item(ManifestDataHolder.GetString2(27604)))
                                Dim sNoteValue As String = SessionState.Clean(drNote.Item(ManifestDataHolder.GetString2(128399)))
                                sID_sub = StringConverter.ToText(drNote.Item(ManifestDataHolder.GetString2(28060)))
                                sName_one = StringConverter.ToText(drNote.Item(ManifestDataHolder.GetString2(21113)))
                                ' Unlike phase one, the child node is found by numeric key plus
                                ' name through FindNodeByKey. The name comes from the export row
                                ' just read.
                                Dim node_sub As TreeGridNode = FindNodeByKey(CInt(dKey), sName_one)
                                If node_sub IsNot Nothing Then
                                    Try
                                        ' The sums grow as in phase one: the group row's factor
                                        ' times each of the node's three value cells. For example,
                                        ' factors 2 and 1 on cells 50 and 30 give 2*50 + 1*30 =
                                        ' 130.
                                        dPrice_Main = dPrice_Main + CDec(NumberConverter.Format(SessionState.Clean(dr2.Item(ManifestDataHolder.GetString2(219702)))) * NumberConverter.Format(SessionState.Clean(node_sub.Cells(ManifestKeyHolder.GetInt(210208)).Value)))
                                        dPrice_PrePeriod_Main = dPrice_PrePeriod_Main + CDec(NumberConverter.Format(SessionState.Clean(dr2.Item(ManifestDataHolder.GetString2(219702)))) * NumberConverter.Format(SessionState.Clean(node_sub.Cells(ManifestKeyHolder.GetInt(210212)).Value)))
                                        dTotalPrice_Main = dTotalPrice_Main + CDec(NumberConverter.Format(SessionState.Clean(dr2.Item(ManifestDataHolder.GetString2(219702)))) * NumberConverter.Format(SessionState.Clean(node_sub.Cells(ManifestKeyHolder.GetInt(210216)).Value)))
                                        ' Phase one's flag rule is applied to the group members,
                                        ' so bFoundError keeps the targets visible at zero.
                                        If dt_SaveData.Select(ManifestDataHolder.GetString2(13509) & SessionState.ToFilterText(NodeAccessor.GetCells(node_sub)(ManifestKeyHolder.GetInt(210228))) & ManifestDataHolder.GetString2(12688)).Length > 0 _
                                            Or StringConverter2.AsString(SessionState.Clean(node_sub.Cells(ManifestKeyHolder.GetInt(210236)).Value)) <> "" _
                                            Or StringConverter2.AsString(SessionState.Clean(node_sub.Cells(ManifestKeyHolder.GetInt(210248)).Value)) <> "" _
                                            Or StringConverter2.AsString(SessionState.Clean(node_sub.Cells(ManifestKeyHolder.GetInt(210260)).Value)) <> "" Then
                                            bFoundError = True
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If
                        End If
                    Next

                    ' Targets are updated only when the two group columns differ after
                    ' normalization. When they match, the sums are computed but written nowhere.
                    If TextNormalizer.Normalize(StringConverter2.AsString(sGroup_main)) <> TextNormalizer.Normalize(StringConverter2.AsString(sGroup_sub)) Then
                        ' Every row matching both group values is a target. Its number column
                        ' gives dNum, and LookupValueAt supplies the name that FindNodeByKey also
                        ' needs.
                        For Each dr3 As DataRow In TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(28307) & SessionState.ToStr(sGroup_main) & ManifestDataHolder.GetString2(360075) & sGroup_sub & ManifestDataHolder.GetString2(12688))
                            Dim dNum As Double = NumberConverter.Format(SessionState.Clean(dr3.Item(ManifestDataHolder.GetString2(26016))))
                            Dim sKeyText As String = StringConverter.ToText(LookupValueAt(CInt(dNum)))
                            Dim node_target As TreeGridNode = FindNodeByKey(CInt(dNum), sKeyText)
                            If node_target IsNot Nothing Then
                                If dPrice_Main <> 0D _
                                    Or dPrice_PrePeriod_Main <> 0D _
                                    Or dTotalPrice_Main <> 0D _
                                    Or bFoundError Then

                                    ' These cells receive the Decimal sums directly, without the
                                    ' CellValueFormatter step used in phase one.
                                    node_target.Cells(ManifestKeyHolder.GetInt(210324)).Value = dPrice_Main
                                    node_target.Cells(ManifestKeyHolder.GetInt(210328)).Value = dPrice_PrePeriod_Main
                                    node_target.Cells(ManifestKeyHolder.GetInt(210332)).Value = dTotalPrice_Main

                                    _sourceTable.Rows.Add("", NodeAccessor.GetCells(node_target)(ManifestKeyHolder.GetInt(210356)), "", "", AppSettings.DefaultDateFormat)
                                    _sourceTable.Rows.Add("", NodeAccessor.GetCells(node_target)(ManifestKeyHolder.GetInt(210392)), "", "", AppSettings.DefaultNumberFormat)
                                    _sourceTable.Rows.Add("", NodeAccessor.GetCells(node_target)(ManifestKeyHolder.GetInt(210428)), "", "", AppSettings.DefaultCurrencyFormat)

                                    ' Rows are deleted, committed and then added in the same order
                                    ' as in phase one, for the same reason.
                                    For Each del_dr As DataRow In dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node_target)(ManifestKeyHolder.GetInt(210452))) & ManifestDataHolder.GetString2(12688))
                                        RowDeleter.RemoveRow(del_dr)
                                    Next
                                    TableChangesAccepter.AcceptChanges(dt_SaveData)
                                    ' The stored values are read back from the cells through
                                    ' DoubleConverter.ToDouble rather than taken from the Decimal
                                    ' sums.
                                    dt_SaveData.Rows.Add("", NodeAccessor.GetCells(node_target)(ManifestKeyHolder.GetInt(210484)), "", "", DoubleConverter.ToDouble(node_target.Cells(ManifestKeyHolder.GetInt(210500)).Value), AppSettings.DefaultDateFormat)
                                    dt_SaveData.Rows.Add("", NodeAccessor.GetCells(node_target)(ManifestKeyHolder.GetInt(210528)), "", "", DoubleConverter.ToDouble(node_target.Cells(ManifestKeyHolder.GetInt(210544)).Value), AppSettings.DefaultNumberFormat)
                                    dt_SaveData.Rows.Add("", NodeAccessor.GetCells(node_target)(ManifestKeyHolder.GetInt(210572)), "", "", DoubleConverter.ToDouble(node_target.Cells(ManifestKeyHolder.GetInt(210588)).Value), AppSettings.DefaultCurrencyFormat)
                                Else
                                    ' Empty strings hide the target's totals, while _sourceTable
                                    ' still gets its three rows.
                                    node_target.Cells(ManifestKeyHolder.GetInt(210596)).Value = ""
                                    node_target.Cells(ManifestKeyHolder.GetInt(210600)).Value = ""
                                    node_target.Cells(ManifestKeyHolder.GetInt(210604)).Value = ""

                                    _sourceTable.Rows.Add("", NodeAccessor.GetCells(node_target)(ManifestKeyHolder.GetInt(210628)), "", "", AppSettings.DefaultDateFormat)
                                    _sourceTable.Rows.Add("", NodeAccessor.GetCells(node_target)(ManifestKeyHolder.GetInt(210664)), "", "", AppSettings.DefaultNumberFormat)
                                    _sourceTable.Rows.Add("", NodeAccessor.GetCells(node_target)(ManifestKeyHolder.GetInt(210700)), "", "", AppSettings.DefaultCurrencyFormat)

                                    For Each del_dr As DataRow In dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node_target)(ManifestKeyHolder.GetInt(210724))) & ManifestDataHolder.GetString2(12688))
                                        RowDeleter.RemoveRow(del_dr)
                                    Next
                                End If
                                ' Commits this target's additions or removals before the change is
                                ' passed upward.
                                TableChangesAccepter.AcceptChanges(dt_SaveData)
                                Try
                                    ' Each target is dispatched as in phase one, so a group total
                                    ' can trigger further group or taxonomy recalculations. An
                                    ' exception during this dispatch is discarded and the loop
                                    ' moves on to the next target.
                                    If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(NodeAccessor.GetCells(node_target)(ManifestKeyHolder.GetInt(210744)))), ManifestDataHolder.GetString2(158472)) Then
                                        UpdateNodeTotals(node_target.Parent)
                                        If GetTaxonomyValue(StringConverter.ToText(NodeAccessor.GetCells(node_target)(ManifestKeyHolder.GetInt(210756)))) <> "" Then
                                            RecalculateTaxonomyTotals(StringConverter.ToText(NodeAccessor.GetCells(node_target)(ManifestKeyHolder.GetInt(210772))))
                                        Else
                                            RefreshGroupTotals(ValueTextConverter.ToDouble(NodeAccessor.GetCells(node_target)(ManifestKeyHolder.GetInt(210784))))
                                        End If
                                    Else
                                        If GetTaxonomyValue(StringConverter.ToText(NodeAccessor.GetCells(node_target)(ManifestKeyHolder.GetInt(210796)))) <> "" Then
                                            RecalculateTaxonomyTotals(StringConverter.ToText(NodeAccessor.GetCells(node_target)(ManifestKeyHolder.GetInt(210812))))
                                        Else
                                            RefreshGroupTotals(ValueTextConverter.ToDouble(NodeAccessor.GetCells(node_target)(ManifestKeyHolder.GetInt(210824))))
                                        End If
                                    End If
                                Catch ex As Exception
                                End Try
                            End If
                        Next
                    End If
                End If
            End If


        Catch ex As Exception
        End Try
    End Sub


End Class
