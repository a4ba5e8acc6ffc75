' Fills the tgv_Taxonomy tree grid from tables held in _dataSet. LoadTaxonomyTree builds a flat
' list of top-level nodes, one for each selected row that passes a presentation-table and list
' test, and fills its cells from the row, from a second lookup table and from a label table.
' FillTaxonomyTree resets the shared state PendingNodes, NodeIndex, _nodePaths and _logBuilder,
' adds one top-level node per selected row and passes each to PopulateTaxonomyNodes. It then moves
' the selection to the node mapped from AppSettings.TargetName. MoveFocus repeats only that last
' step, using NodeIndex as the most recent FillTaxonomyTree left it, and RefreshTree simply reruns
' LoadTaxonomyTree.
Imports System.IO
Imports System.Text
Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_WordRev
    Inherits Form

    ''' <summary>
    ''' The outer Try swallows every exception, so any row that fails is skipped silently. A node
    ''' already added for that row by then stays in the tree, only partly filled.
    ''' </summary>
    Private Sub LoadTaxonomyTree()
        ' aryGr feeds the membership test in the row condition; that test compares a 1/0 result
        ' against a configured number, so it can select rows either in or not in the list.
        Dim aryGr As ArrayList = ListFactory.CreateStyle()

        Dim dvPrsnt As DataView = TableViewFactory.CreateView(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(217804)))

        Dim iCnt As Integer = EnumLookup.GetInt(469100)
        Dim aryCol(0) As String

        aryCol(0) = "pre_code"

        ' tblPrsnt keeps only the pre_code column of dvPrsnt. The flag from iCnt is passed ahead
        ' of the column list, matching the distinct flag of DataView.ToTable, and the tree rows
        ' are matched against this table.
        Dim tblPrsnt As DataTable = ViewTableBuilder.ToTable(dvPrsnt, iCnt <> 0, aryCol)

        ' Clearing first means repeated calls, such as through RefreshTree, rebuild the list
        ' instead of appending duplicates.
        tgv_Taxonomy.Nodes.Clear()
        ' Each row of this filtered selection produces at most one top-level node.
        Dim rowL0() As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(217819)), ManifestDataHolder.GetString2(560238))

        For Each row As DataRow In rowL0
            Try

                Dim Bea As String
                ' Bea is cut from the same column that str reads later: first at a fixed offset,
                ' then again just past the first occurrence of a marker plus an offset. Any
                ' exception from these slices ends the row through the outer Catch.
                Bea = StringSlicer.Substring(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21113))), EnumLookup.GetInt(469116))

                Bea = StringSlicer.Substring(Bea, IndexFinder.IndexOf(Bea, ManifestDataHolder.GetString2(12799)) + EnumLookup.GetInt(469120))

                ' Because VB Or and And do not short-circuit, all three lookups run for every row.
                ' The row qualifies when Bea has matches in tblPrsnt or the formatted column
                ' equals the constant, and the list test also agrees.
                If (RowSelector2.Select(tblPrsnt, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(13509), SessionState.FormatValue(CObj(Bea)), ManifestDataHolder.GetString2(12688))).Length > EnumLookup.GetInt(469124) Or NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(217957)))) = EnumLookup.GetConstant(469128)) And _
                    If(ListContainsChecker.Contains(aryGr, SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(217977)))), 1, 0) = EnumLookup.GetInt(469136) Then

                    ' The node text is the same column that the aryGr test uses, with a marker
                    ' substring removed.
                    Dim node As TreeGridNode = tgv_Taxonomy.Nodes.Add(StringReplacer.Replace(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(217977))), ManifestDataHolder.GetString2(218000), ""))
                    Dim i As Integer
                    i = ListIndexer.IndexOf(aryGr, SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(217977))))

                    ' Nodes.Add appends at the end, so nd is the node just added on the line
                    ' above.
                    Dim nd As TreeGridNode = tgv_Taxonomy.Nodes(tgv_Taxonomy.Nodes.Count - 1)
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(nd.Cells, EnumLookup.GetInt(469144)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(79519)))))
                    ' Each node gets its own new list as its Tag, so nodes never share Tag state.
                    NodeTagSetter.SetTag(nd, ListFactory.CreateStyle())

                    ' This is a late-bound member call on nd's cells with one argument. If the
                    ' runtime reports that the argument came back by reference, the returned value
                    ' is written back into the row's column. The same pattern repeats below.
                    Dim lateArgs As Object() = New Object(EnumLookup.GetInt(469148) - 1) {}
                    Dim str As String
                    lateArgs(EnumLookup.GetInt(469152)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016))
                    Dim lateCopyBack As Boolean() = New Boolean(EnumLookup.GetInt(469156) - 1) {}
                    lateCopyBack(EnumLookup.GetInt(469160)) = EnumLookup.GetInt(469164) <> 0
                    MemberInvoker.CallMember(NodeAccessor.GetCells(nd), Nothing, ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, lateCopyBack, EnumLookup.GetInt(469168) <> 0)
                    If lateCopyBack(EnumLookup.GetInt(469172)) Then
                        RowValueWriter.SetRowValue(row, ManifestDataHolder.GetString2(26016), lateArgs(EnumLookup.GetInt(469176)))
                    End If

                    ' str holds the raw, untrimmed column text, and it is the key used for the
                    ' second table rather than Bea.
                    str = StringConverter.ToText(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21113)))
                    ' The Select runs twice, once for the count test and once to take the row at
                    ' the configured index, so both runs must see the same table contents.
                    If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(CObj(str)), ManifestDataHolder.GetString2(12688))).Length > EnumLookup.GetInt(469180) Then
                        Dim tblRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(218055)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(218078), SessionState.ToStr(CObj(str)), ManifestDataHolder.GetString2(12688)))(EnumLookup.GetInt(469184))
                        ' The cell is overwritten only when the looked-up value is non-empty, so
                        ' an empty value leaves the cell as it was.
                        If AppHelpers.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(tblRow, ManifestDataHolder.GetString2(27604)))), "", EnumLookup.GetInt(469188) <> 0) <> 0 Then
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(nd.Cells, EnumLookup.GetInt(469192)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(tblRow, ManifestDataHolder.GetString2(27604)))))
                        End If
                    End If

                    ' A failure in this block skips its remaining cell writes but not the label
                    ' steps after it, because this inner Catch swallows it.
                    Try
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(nd.Cells, EnumLookup.GetInt(469196)), TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(27604))))))

                        lateArgs = New Object(EnumLookup.GetInt(469200) - 1) {}
                        lateArgs(EnumLookup.GetInt(469204)) = str
                        lateCopyBack = New Boolean(EnumLookup.GetInt(469208) - 1) {}
                        lateCopyBack(EnumLookup.GetInt(469212)) = EnumLookup.GetInt(469216) <> 0
                        ' The same member is called again with str. Any copied-back value goes
                        ' into str, converted to String, instead of into the row.
                        MemberInvoker.CallMember(NodeAccessor.GetCells(nd), Nothing, ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, lateCopyBack, EnumLookup.GetInt(469220) <> 0)
                        If lateCopyBack(EnumLookup.GetInt(469224)) Then
                            str = CStr(ValueTypeChanger.ChangeType(lateArgs(EnumLookup.GetInt(469228)), TypeResolver.ResolveType(GetType(String).TypeHandle)))
                        End If

                        lateArgs = New Object(EnumLookup.GetInt(469232) - 1) {}
                        lateArgs(EnumLookup.GetInt(469236)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(128439))
                        lateCopyBack = New Boolean(EnumLookup.GetInt(469240) - 1) {}
                        lateCopyBack(EnumLookup.GetInt(469244)) = EnumLookup.GetInt(469248) <> 0
                        ' A different member receives another column, with its copy-back going to
                        ' that column.
                        MemberInvoker.CallMember(NodeAccessor.GetCells(nd), Nothing, ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, lateCopyBack, EnumLookup.GetInt(469252) <> 0)
                        If lateCopyBack(EnumLookup.GetInt(469256)) Then
                            RowValueWriter.SetRowValue(row, ManifestDataHolder.GetString2(128439), lateArgs(EnumLookup.GetInt(469260)))
                        End If

                        ' Two specific normalized values are replaced by fixed arguments without
                        ' copy-back. Any other value is passed raw, and copy-back may rewrite that
                        ' column. The case-sensitivity flag for each comparison comes from
                        ' EnumLookup.
                        If AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218199), EnumLookup.GetInt(469264) <> 0) = 0 Then
                            lateArgs = New Object(EnumLookup.GetInt(469268) - 1) {}
                            lateArgs(EnumLookup.GetInt(469272)) = ManifestDataHolder.GetString2(218210)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nd), Nothing, ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(469276) <> 0)
                        ElseIf AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176))))), ManifestDataHolder.GetString2(218215), EnumLookup.GetInt(469280) <> 0) = 0 Then
                            lateArgs = New Object(EnumLookup.GetInt(469284) - 1) {}
                            lateArgs(EnumLookup.GetInt(469288)) = ManifestDataHolder.GetString2(218228)
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nd), Nothing, ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(469292) <> 0)
                        Else
                            lateArgs = New Object(EnumLookup.GetInt(469296) - 1) {}
                            lateArgs(EnumLookup.GetInt(469300)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176))
                            lateCopyBack = New Boolean(EnumLookup.GetInt(469304) - 1) {}
                            lateCopyBack(EnumLookup.GetInt(469308)) = EnumLookup.GetInt(469312) <> 0
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nd), Nothing, ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, lateCopyBack, EnumLookup.GetInt(469316) <> 0)
                            If lateCopyBack(EnumLookup.GetInt(469320)) Then
                                RowValueWriter.SetRowValue(row, ManifestDataHolder.GetString2(218176), lateArgs(EnumLookup.GetInt(469324)))
                            End If
                        End If
                    Catch ex As Exception
                    End Try

                    ' This call runs unconditionally after the block above with an empty string,
                    ' even when that block failed.
                    lateArgs = New Object(EnumLookup.GetInt(469328) - 1) {}
                    lateArgs(EnumLookup.GetInt(469332)) = ""
                    MemberInvoker.CallMember(NodeAccessor.GetCells(nd), Nothing, ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(469336) <> 0)

                    ' The target cell is blanked first, so a node without a matching label shows
                    ' an empty cell rather than a stale value. The filter key is a cell value read
                    ' late-bound by index, combined with AppSettings.Original.
                    Try
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(nd.Cells, EnumLookup.GetInt(469340)), "")
                        lateArgs = New Object(EnumLookup.GetInt(469344) - 1) {}
                        lateArgs(EnumLookup.GetInt(469348)) = EnumLookup.GetInt(469352)
                        ' The label table is queried twice, once to count and once to take the
                        ' row. The index passed to InvokeGet is rebuilt before each query.
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(NodeAccessor.GetCells(nd), lateArgs, Nothing)), ManifestDataHolder.GetString2(218233), AppSettings.Original)).Length > EnumLookup.GetInt(469356) Then
                            lateArgs = New Object(EnumLookup.GetInt(469360) - 1) {}
                            lateArgs(EnumLookup.GetInt(469364)) = EnumLookup.GetInt(469368)
                            Dim labelRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(NodeAccessor.GetCells(nd), lateArgs, Nothing)), ManifestDataHolder.GetString2(218233), AppSettings.Original))(EnumLookup.GetInt(469372))
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(nd.Cells, EnumLookup.GetInt(469376)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(labelRow, ManifestDataHolder.GetString2(19943)))))
                            lateArgs = New Object(EnumLookup.GetInt(469380) - 1) {}
                            lateArgs(EnumLookup.GetInt(469384)) = StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(labelRow, ManifestDataHolder.GetString2(218258))))
                            ' The matched label row's second column is handed to the same member
                            ' used earlier for the row's own column.
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nd), Nothing, ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(469388) <> 0)
                        End If
                    Catch ex As Exception
                    End Try

                    ' This block is the same as the one above except that it filters with
                    ' AppSettings.Current. It writes its own cell, so both label variants can
                    ' appear side by side.
                    Try
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(nd.Cells, EnumLookup.GetInt(469392)), "")
                        lateArgs = New Object(EnumLookup.GetInt(469396) - 1) {}
                        lateArgs(EnumLookup.GetInt(469400)) = EnumLookup.GetInt(469404)
                        If RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(NodeAccessor.GetCells(nd), lateArgs, Nothing)), ManifestDataHolder.GetString2(218233), AppSettings.Current)).Length > EnumLookup.GetInt(469408) Then
                            lateArgs = New Object(EnumLookup.GetInt(469412) - 1) {}
                            lateArgs(EnumLookup.GetInt(469416)) = EnumLookup.GetInt(469420)
                            Dim labelRow As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(12716), SessionState.ToStr(AppHelpers.LateIndexReader.InvokeGet(NodeAccessor.GetCells(nd), lateArgs, Nothing)), ManifestDataHolder.GetString2(218233), AppSettings.Current))(EnumLookup.GetInt(469424))
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(nd.Cells, EnumLookup.GetInt(469428)), StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(labelRow, ManifestDataHolder.GetString2(19943)))))
                            lateArgs = New Object(EnumLookup.GetInt(469432) - 1) {}
                            lateArgs(EnumLookup.GetInt(469436)) = StringConverter2.AsString(SessionState.Clean(RowFieldReader.GetColumnValue(labelRow, ManifestDataHolder.GetString2(218258))))
                            MemberInvoker.CallMember(NodeAccessor.GetCells(nd), Nothing, ManifestDataHolder.GetString2(218048), lateArgs, Nothing, Nothing, Nothing, EnumLookup.GetInt(469440) <> 0)
                        End If
                    Catch ex As Exception
                    End Try

                    ' RowCounter grows once per row that passed the condition and got past the
                    ' inner blocks, whose failures are swallowed. It is never reset here, so
                    ' counts from earlier loads carry over.
                    RowCounter += EnumLookup.GetInt(469444)

                End If

            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' This rebuilds only the flat list; the state that FillTaxonomyTree resets is left untouched.
    ''' </summary>
    Private Sub RefreshTree()
        LoadTaxonomyTree()
    End Sub

    ''' <summary>
    ''' BuildTaxonomyTable runs before the _dataSet tables are read below. NodeIndex and _nodePaths
    ''' are replaced with new tables before any nodes are populated, so the final lookup sees only
    ''' entries from this fill.
    ''' </summary>
    Public Sub FillTaxonomyTree()
        PendingNodes = ListFactory.CreateStyle()

        BuildTaxonomyTable()
        _logBuilder = ReportBuilderFactory.Create()

        tgv_Taxonomy.Nodes.Clear()

        NodeIndex = HashtableFactory.Create()
        _nodePaths = HashtableFactory.Create()
        tgv_Taxonomy.Nodes.Clear()

        _nodePaths = HashtableFactory.Create()
        ' Each selected row becomes its own top-level node, all with the text "Taxonomy", and
        ' children are added under it later.
        Dim rowL0() As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(26277)), ManifestDataHolder.GetString2(26001))

        For Each row As DataRow In rowL0
            Try
                Dim node As TreeGridNode = tgv_Taxonomy.Nodes.Add("Taxonomy")
                ' All writes for this row go to the top-level node just added for it.
                Dim trNode As TreeGridNode = node
                ' tn only carries a text and a name here, both derived from the row; its text ends
                ' up in a cell of trNode.
                Dim tn As TreeNode = TreeNodeFactory.Create()
                TreeNodeTextSetter.SetText(tn, KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(21130))))
                NodeKeySetter.SetName(tn, NodeKeyProvider.GetText(tn))

                NodeTagSetter.SetTag(trNode, ListFactory.CreateStyle())

                ' This follows the late-bound pattern: the column value is passed to the cells
                ' member, and a copied-back value is stored back into the row.
                Dim lateArgs As Object() = New Object(EnumLookup.GetInt(469460) - 1) {}
                lateArgs(EnumLookup.GetInt(469464)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016))
                Dim lateCopyBack As Boolean() = New Boolean(EnumLookup.GetInt(469468) - 1) {}
                lateCopyBack(EnumLookup.GetInt(469472)) = EnumLookup.GetInt(469476) <> 0
                MemberInvoker.CallMember(NodeAccessor.GetCells(trNode), Nothing, ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, lateCopyBack, EnumLookup.GetInt(469480) <> 0)
                If lateCopyBack(EnumLookup.GetInt(469484)) Then
                    RowValueWriter.SetRowValue(row, ManifestDataHolder.GetString2(26016), lateArgs(EnumLookup.GetInt(469488)))
                End If

                lateArgs = New Object(EnumLookup.GetInt(469492) - 1) {}
                lateArgs(EnumLookup.GetInt(469496)) = RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(218176))
                lateCopyBack = New Boolean(EnumLookup.GetInt(469500) - 1) {}
                lateCopyBack(EnumLookup.GetInt(469504)) = EnumLookup.GetInt(469508) <> 0
                MemberInvoker.CallMember(NodeAccessor.GetCells(trNode), Nothing, ManifestDataHolder.GetString2(32923), lateArgs, Nothing, Nothing, lateCopyBack, EnumLookup.GetInt(469512) <> 0)
                If lateCopyBack(EnumLookup.GetInt(469516)) Then
                    RowValueWriter.SetRowValue(row, ManifestDataHolder.GetString2(218176), lateArgs(EnumLookup.GetInt(469520)))
                End If

                ' The key is set after the copy-back above, so it reflects any value written back
                ' into that column.
                NodeNameSetter.SetKey(tn, StringConverter.ToText(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(26016))))

                ' A failed cell write is swallowed, so the node still gets its image and children.
                Try
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(trNode.Cells, EnumLookup.GetInt(469524)), NodeKeyProvider.GetText(tn))
                Catch ex As Exception
                End Try

                trNode.ImageIndex = 0
                ' Child building is delegated with the row, this node, the same source table, a
                ' name string and a starting number. An exception from it drops only this row's
                ' children, not later rows.
                PopulateTaxonomyNodes(row, trNode, TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(26277)), ManifestDataHolder.GetString2(387865), EnumLookup.GetInt(469532))
            Catch ex As Exception
            End Try
        Next

        ' This expands the second top-level node; with fewer than two nodes the index error is
        ' swallowed and nothing expands.
        Try
            Dim bln As Boolean = tgv_Taxonomy.Nodes(1).Expand
        Catch ex As Exception
        End Try

        Try
            ' This runs only when a target name is set. NodeIndex maps it to the code passed to
            ' SelectNodeByPath, and clearing TargetName afterward makes the focus move happen
            ' once. Unlike the silent catches above, errors here are shown in a message box.
            If (AppHelpers.StringComparer.CompareString(AppSettings.TargetName, "", False) <> 0) Then

                Dim itemCodeOfCurrentNode As String
                itemCodeOfCurrentNode = StringConverter.ToText(HashLookup.GetValue(NodeIndex, AppSettings.TargetName))

                SelectNodeByPath(itemCodeOfCurrentNode, "", EnumLookup.GetInt(469548) <> 0, EnumLookup.GetInt(469552) <> 0)

                Dim bln As Boolean = tgv_Taxonomy.CurrentNode.Expand

                AppSettings.TargetName = ""
            End If
        Catch ex As Exception
            Dim blnResult As DialogResult = MessageBox.Show(ExceptionFormatter.FormatMessage(ex))
        End Try

    End Sub

    ''' <summary>
    ''' This performs the same target selection as the end of FillTaxonomyTree without rebuilding
    ''' anything, so it depends on NodeIndex and the tree from the last fill. It does nothing when
    ''' TargetName is empty.
    ''' </summary>
    Public Sub MoveFocus()
        Try
            If (AppHelpers.StringComparer.CompareString(AppSettings.TargetName, "", False) <> 0) Then
                Dim itemCodeOfCurrentNode As String
                itemCodeOfCurrentNode = StringConverter.ToText(HashLookup.GetValue(NodeIndex, AppSettings.TargetName))

                SelectNodeByPath(itemCodeOfCurrentNode, "", EnumLookup.GetInt(469560) <> 0, EnumLookup.GetInt(469564) <> 0)


                Dim bln As Boolean = tgv_Taxonomy.CurrentNode.Expand

                AppSettings.TargetName = ""
            End If
        Catch ex As Exception
            Dim blnResult As DialogResult = MessageBox.Show(ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub
End Class
