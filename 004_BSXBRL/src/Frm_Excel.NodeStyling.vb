' Decides colours for tree-grid nodes on this form by finding rows in one table of
' AppSettings.ExportData that match a node. SyncNodeRows2 runs three filtered selects on that
' table, each keyed by text read from one of the node's cells. It acts on the first row set that
' passes its length check. A status column can send the row to ApplyRowStyle (or, for the detail
' set, end the call); otherwise FindNodeByPath resolves two related nodes, which are then compared
' cell by cell or passed to ReconcileGridNodes. When no set qualifies, or an exception is caught,
' the node is styled from words in its own cell text and from HasChildren; StyleNodeCells gives
' three cells of a node one colour source and one font family.
Imports App

Partial Public Class Frm_Excel
    Inherits Form

    ''' <summary>
    ''' Restyles the given node, and up to two nodes linked to it through table rows, in one call.
    ''' Exceptions raised inside the Try are logged and swallowed, and the trailing block still
    ''' runs; exceptions in the trailing block are not caught here.
    ''' </summary>
    Private Sub SyncNodeRows2(ByVal e As AdvancedDataGridView.TreeGridNode)
        Try
            ' All three selects use the same table name and are built before any result is tested.
            ' A failure in the group or detail query therefore ends the Try and falls through to
            ' the trailing block, even when parent rows exist.
            Dim parentTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12650))
            Dim parentFilter As String = ManifestDataHolder.GetString2(219394)
            Dim parentCells As Object = NodeAccessor.GetCells(e)
            ' The late-bound indexer takes its arguments as an object array; the array size and
            ' its one filled slot both come from ManifestKeyHolder. This read supplies the cell
            ' text that fills the filter template.
            Dim parentArgs As Object() = New Object(ManifestKeyHolder.GetInt(228036) - 1) {}
            parentArgs(ManifestKeyHolder.GetInt(228040)) = ManifestKeyHolder.GetInt(228044)
            ' BuildFilter combines the template, the cell text converted with SessionState.ToStr,
            ' and a second string into the expression passed to RowSelector2.Select. That second
            ' string is the same in all three filters.
            Dim parentRows As DataRow() = RowSelector2.Select(parentTable, FilterBuilder3.BuildFilter(parentFilter, SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(parentCells, parentArgs, Nothing))), ManifestDataHolder.GetString2(12688)))
            ' Group rows use the same table and the same cell-read pattern with a different
            ' template, so one node can match in more than one set. Only the first set that passes
            ' its length check is acted on.
            Dim groupTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12650))
            Dim groupFilter As String = ManifestDataHolder.GetString2(364979)
            Dim groupCells As Object = NodeAccessor.GetCells(e)
            Dim groupArgs As Object() = New Object(ManifestKeyHolder.GetInt(228048) - 1) {}
            groupArgs(ManifestKeyHolder.GetInt(228052)) = ManifestKeyHolder.GetInt(228056)
            Dim groupRows As DataRow() = RowSelector2.Select(groupTable, FilterBuilder3.BuildFilter(groupFilter, SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(groupCells, groupArgs, Nothing))), ManifestDataHolder.GetString2(12688)))
            ' The detail set is the last lookup; its branch is tried only when neither the parent
            ' count nor the group count passes its check.
            Dim detailTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12650))
            Dim detailFilter As String = ManifestDataHolder.GetString2(365004)
            Dim detailCells As Object = NodeAccessor.GetCells(e)
            Dim detailArgs As Object() = New Object(ManifestKeyHolder.GetInt(228060) - 1) {}
            detailArgs(ManifestKeyHolder.GetInt(228064)) = ManifestKeyHolder.GetInt(228068)
            Dim detailRows As DataRow() = RowSelector2.Select(detailTable, FilterBuilder3.BuildFilter(detailFilter, SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(detailCells, detailArgs, Nothing))), ManifestDataHolder.GetString2(12688)))

            ' Every path inside this block ends in Return. Once the parent count passes, the group
            ' and detail rows are ignored and the trailing text-based styling is skipped.
            If parentRows.Length > ManifestKeyHolder.GetInt(228072) Then
                ' The status column, read under the same name in all three branches, is formatted
                ' with NumberConverter and compared with a ManifestKeyHolder constant. A match
                ' hands one row and the node's cell text to ApplyRowStyle and skips all node
                ' pairing below.
                If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(parentRows(ManifestKeyHolder.GetInt(228076)), ManifestDataHolder.GetString2(19812))))) = ManifestKeyHolder.GetConstant(228080) Then
                    Dim styleRow As DataRow = parentRows(ManifestKeyHolder.GetInt(228088))
                    Dim styleCells As Object = NodeAccessor.GetCells(e)
                    Dim styleArgs As Object() = New Object(ManifestKeyHolder.GetInt(228092) - 1) {}
                    styleArgs(ManifestKeyHolder.GetInt(228096)) = ManifestKeyHolder.GetInt(228100)
                    ' The cell text for ApplyRowStyle goes through StringConverter.ToText, a
                    ' different converter from the SessionState.ToStr used when building the
                    ' filter.
                    ApplyRowStyle(styleRow, StringConverter.ToText(App.LateIndexReader.InvokeGet(styleCells, styleArgs, Nothing)))
                    Return
                End If
                ' Two columns of the selected row hold node paths. FindNodeByPath turns each into
                ' a tree node and may return Nothing, and that result decides which path is taken
                ' below.
                Dim firstNode As AdvancedDataGridView.TreeGridNode = FindNodeByPath(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(parentRows(ManifestKeyHolder.GetInt(228104)), ManifestDataHolder.GetString2(12691)))))
                Dim secondNode As AdvancedDataGridView.TreeGridNode = FindNodeByPath(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(parentRows(ManifestKeyHolder.GetInt(228108)), ManifestDataHolder.GetString2(12887)))))
                ' Only firstNode is tested for Nothing. It supplies the cells being compared,
                ' while e and secondNode are the nodes that get restyled.
                If firstNode IsNot Nothing Then
                    ' Four CompareString calls test two cells of e and two cells of firstNode
                    ' against the empty string, and each result is compared with a
                    ' ManifestKeyHolder value. VB And does not short-circuit, so all four cells
                    ' are read even after one test fails.
                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228112)))))), "", ManifestKeyHolder.GetInt(228116) <> 0) = ManifestKeyHolder.GetInt(228120) And
                        App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(firstNode.Cells, ManifestKeyHolder.GetInt(228124)))))), "", ManifestKeyHolder.GetInt(228128) <> 0) = ManifestKeyHolder.GetInt(228132) And
                        App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228136)))))), "", ManifestKeyHolder.GetInt(228140) <> 0) = ManifestKeyHolder.GetInt(228144) And
                        App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(firstNode.Cells, ManifestKeyHolder.GetInt(228148)))))), "", ManifestKeyHolder.GetInt(228152) <> 0) = ManifestKeyHolder.GetInt(228156) Then
                        ' In this path each node gets ToggleNodeFontFallback and a colour chosen
                        ' from its own text. This is the same rule the trailing block applies to
                        ' e, used here in place of the value comparison further down.
                        ToggleNodeFontFallback(e)
                        Dim nodeCells1 As Object = NodeAccessor.GetCells(e)
                        Dim nodeArgs1 As Object() = New Object(ManifestKeyHolder.GetInt(228160) - 1) {}
                        nodeArgs1(ManifestKeyHolder.GetInt(228164)) = ManifestKeyHolder.GetInt(228168)
                        ' StringMatcher.Contains runs on the normalized cell text and is mapped to
                        ' 1 or 0. The flag is that number compared with a ManifestKeyHolder value,
                        ' so what the flag means depends on that value.
                        Dim isMatch1 As Boolean = If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(nodeCells1, nodeArgs1, Nothing))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(228172)
                        Dim nodeCells2 As Object = NodeAccessor.GetCells(e)
                        Dim nodeArgs2 As Object() = New Object(ManifestKeyHolder.GetInt(228176) - 1) {}
                        nodeArgs2(ManifestKeyHolder.GetInt(228180)) = ManifestKeyHolder.GetInt(228184)
                        ' Comparison binds tighter than And, and And binds tighter than Or. So
                        ' this reads (isMatch1 And second check) Or e.HasChildren, and a node
                        ' with children always gets the colour from
                        ' NodeStyleColorProvider.CreateDefault, whatever its text.
                        If isMatch1 And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(nodeCells2, nodeArgs2, Nothing))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(228188) Or e.HasChildren Then
                            ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228192))), NodeStyleColorProvider.CreateDefault())
                        Else
                            ' The else branch reads the fore colour from a cell style of e and
                            ' passes it to AddNode with a cell style of e. The node thus keeps a
                            ' colour taken from its own cells.
                            ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228196))), StyleColorReader.GetForeColor(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228200)))))
                        End If
                        ' secondNode then gets the same treatment as e, judged by its own text and
                        ' its own HasChildren, with the same And/Or grouping.
                        ToggleNodeFontFallback(secondNode)
                        Dim nodeCells3 As Object = NodeAccessor.GetCells(secondNode)
                        Dim nodeArgs3 As Object() = New Object(ManifestKeyHolder.GetInt(228204) - 1) {}
                        nodeArgs3(ManifestKeyHolder.GetInt(228208)) = ManifestKeyHolder.GetInt(228212)
                        Dim isMatch3 As Boolean = If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(nodeCells3, nodeArgs3, Nothing))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(228216)
                        Dim nodeCells4 As Object = NodeAccessor.GetCells(secondNode)
                        Dim nodeArgs4 As Object() = New Object(ManifestKeyHolder.GetInt(228220) - 1) {}
                        nodeArgs4(ManifestKeyHolder.GetInt(228224)) = ManifestKeyHolder.GetInt(228228)
                        If isMatch3 And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(nodeCells4, nodeArgs4, Nothing))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(228232) Or secondNode.HasChildren Then
                            ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(secondNode.Cells, ManifestKeyHolder.GetInt(228236))), NodeStyleColorProvider.CreateDefault())
                        Else
                            ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(secondNode.Cells, ManifestKeyHolder.GetInt(228240))), StyleColorReader.GetForeColor(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(secondNode.Cells, ManifestKeyHolder.GetInt(228244)))))
                        End If
                        Return
                    End If
                End If
                ' Control reaches here when firstNode is Nothing, or when it exists but the
                ' empty-string tests failed. Only the Nothing case goes to ReconcileGridNodes,
                ' with secondNode as the first argument and e as the second.
                If firstNode Is Nothing Then
                    ReconcileGridNodes(secondNode, e)
                    Return
                End If
                ' This path uses ToggleNodeFont. The empty-string path and the trailing block use
                ' ToggleNodeFontFallback instead.
                ToggleNodeFont(e)
                ToggleNodeFont(secondNode)
                ' Two cells of e are compared with two cells of firstNode after
                ' NumberConverter.Format. For example, if the first pair formats equal but the
                ' second pair differs, the And is False and both e and secondNode take AlertStyle;
                ' only when both pairs are equal do they take DefaultStyle.
                If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228248)))))) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(firstNode.Cells, ManifestKeyHolder.GetInt(228252)))))) And
                    NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228256)))))) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(firstNode.Cells, ManifestKeyHolder.GetInt(228260)))))) Then
                    ' Both nodes always receive the same colour source, so e and secondNode are
                    ' marked together as matching or not matching.
                    ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228264))), DefaultStyle.GetColor())
                    ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(secondNode.Cells, ManifestKeyHolder.GetInt(228268))), DefaultStyle.GetColor())
                Else
                    ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228272))), AlertStyle.GetColor())
                    ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(secondNode.Cells, ManifestKeyHolder.GetInt(228276))), AlertStyle.GetColor())
                End If
                Return
            End If

            ' The group branch follows the parent branch's pattern. groupNode comes from the same
            ' path column as firstNode, and linkedNode from a column the detail branch also reads;
            ' every path here again ends in Return.
            If groupRows.Length > ManifestKeyHolder.GetInt(228280) Then
                ' This is the same status test as the parent branch; a match again goes to
                ' ApplyRowStyle and returns without pairing nodes.
                If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(groupRows(ManifestKeyHolder.GetInt(228284)), ManifestDataHolder.GetString2(19812))))) = ManifestKeyHolder.GetConstant(228288) Then
                    Dim styleRow As DataRow = groupRows(ManifestKeyHolder.GetInt(228296))
                    Dim styleCells As Object = NodeAccessor.GetCells(e)
                    Dim styleArgs As Object() = New Object(ManifestKeyHolder.GetInt(228300) - 1) {}
                    styleArgs(ManifestKeyHolder.GetInt(228304)) = ManifestKeyHolder.GetInt(228308)
                    ApplyRowStyle(styleRow, StringConverter.ToText(App.LateIndexReader.InvokeGet(styleCells, styleArgs, Nothing)))
                    Return
                End If
                Dim groupNode As AdvancedDataGridView.TreeGridNode = FindNodeByPath(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(groupRows(ManifestKeyHolder.GetInt(228312)), ManifestDataHolder.GetString2(12691)))))
                Dim linkedNode As AdvancedDataGridView.TreeGridNode = FindNodeByPath(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(groupRows(ManifestKeyHolder.GetInt(228316)), ManifestDataHolder.GetString2(12743)))))
                If groupNode IsNot Nothing Then
                    ' The empty-string tests read two cells each from linkedNode and groupNode.
                    ' The nodes restyled in this path are e and linkedNode, so groupNode serves
                    ' only as a comparison source.
                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(linkedNode.Cells, ManifestKeyHolder.GetInt(228320)))))), "", ManifestKeyHolder.GetInt(228324) <> 0) = ManifestKeyHolder.GetInt(228328) And
                        App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(groupNode.Cells, ManifestKeyHolder.GetInt(228332)))))), "", ManifestKeyHolder.GetInt(228336) <> 0) = ManifestKeyHolder.GetInt(228340) And
                        App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(linkedNode.Cells, ManifestKeyHolder.GetInt(228344)))))), "", ManifestKeyHolder.GetInt(228348) <> 0) = ManifestKeyHolder.GetInt(228352) And
                        App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(groupNode.Cells, ManifestKeyHolder.GetInt(228356)))))), "", ManifestKeyHolder.GetInt(228360) <> 0) = ManifestKeyHolder.GetInt(228364) Then
                        ToggleNodeFontFallback(e)
                        Dim nodeCells1 As Object = NodeAccessor.GetCells(e)
                        Dim nodeArgs1 As Object() = New Object(ManifestKeyHolder.GetInt(228368) - 1) {}
                        nodeArgs1(ManifestKeyHolder.GetInt(228372)) = ManifestKeyHolder.GetInt(228376)
                        Dim isMatch1 As Boolean = If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(nodeCells1, nodeArgs1, Nothing))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(228380)
                        Dim nodeCells2 As Object = NodeAccessor.GetCells(e)
                        Dim nodeArgs2 As Object() = New Object(ManifestKeyHolder.GetInt(228384) - 1) {}
                        nodeArgs2(ManifestKeyHolder.GetInt(228388)) = ManifestKeyHolder.GetInt(228392)
                        ' As in the parent branch, HasChildren on e overrides the two text checks
                        ' and selects the default colour.
                        If isMatch1 And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(nodeCells2, nodeArgs2, Nothing))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(228396) Or e.HasChildren Then
                            ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228400))), NodeStyleColorProvider.CreateDefault())
                        Else
                            ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228404))), StyleColorReader.GetForeColor(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228408)))))
                        End If
                        ' linkedNode follows e with the same steps, judged by its own text and
                        ' HasChildren.
                        ToggleNodeFontFallback(linkedNode)
                        Dim nodeCells3 As Object = NodeAccessor.GetCells(linkedNode)
                        Dim nodeArgs3 As Object() = New Object(ManifestKeyHolder.GetInt(228412) - 1) {}
                        nodeArgs3(ManifestKeyHolder.GetInt(228416)) = ManifestKeyHolder.GetInt(228420)
                        Dim isMatch3 As Boolean = If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(nodeCells3, nodeArgs3, Nothing))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(228424)
                        Dim nodeCells4 As Object = NodeAccessor.GetCells(linkedNode)
                        Dim nodeArgs4 As Object() = New Object(ManifestKeyHolder.GetInt(228428) - 1) {}
                        nodeArgs4(ManifestKeyHolder.GetInt(228432)) = ManifestKeyHolder.GetInt(228436)
                        If isMatch3 And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(nodeCells4, nodeArgs4, Nothing))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(228440) Or linkedNode.HasChildren Then
                            ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(linkedNode.Cells, ManifestKeyHolder.GetInt(228444))), NodeStyleColorProvider.CreateDefault())
                        Else
                            ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(linkedNode.Cells, ManifestKeyHolder.GetInt(228448))), StyleColorReader.GetForeColor(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(linkedNode.Cells, ManifestKeyHolder.GetInt(228452)))))
                        End If
                        Return
                    End If
                End If
                ' Here ReconcileGridNodes receives e first and linkedNode second, the reverse of
                ' the other two branches. Keep this order if the branches are ever merged.
                If groupNode Is Nothing Then
                    ReconcileGridNodes(e, linkedNode)
                    Return
                End If
                ToggleNodeFont(e)
                ToggleNodeFont(linkedNode)
                ' The comparison here is linkedNode against groupNode rather than e, yet e and
                ' linkedNode are the nodes coloured. Equal formatted values on both cell pairs
                ' give DefaultStyle; any difference gives AlertStyle.
                If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(linkedNode.Cells, ManifestKeyHolder.GetInt(228456)))))) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(groupNode.Cells, ManifestKeyHolder.GetInt(228460)))))) And
                    NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(linkedNode.Cells, ManifestKeyHolder.GetInt(228464)))))) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(groupNode.Cells, ManifestKeyHolder.GetInt(228468)))))) Then
                    ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228472))), DefaultStyle.GetColor())
                    ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(linkedNode.Cells, ManifestKeyHolder.GetInt(228476))), DefaultStyle.GetColor())
                Else
                    ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228480))), AlertStyle.GetColor())
                    ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(linkedNode.Cells, ManifestKeyHolder.GetInt(228484))), AlertStyle.GetColor())
                End If
                Return
            End If

            ' The detail branch is the last one before the trailing block, and it also ends in
            ' Return on every path.
            If detailRows.Length > ManifestKeyHolder.GetInt(228488) Then
                ' Unlike the other two branches, a matching status here ends the call with no
                ' ApplyRowStyle and no styling at all. e keeps whatever colour and font it already
                ' had.
                If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(detailRows(ManifestKeyHolder.GetInt(228492)), ManifestDataHolder.GetString2(19812))))) = ManifestKeyHolder.GetConstant(228496) Then
                    Return
                End If
                ' detailNode uses the same path column as linkedNode in the group branch, and
                ' ownerNode uses the same column as secondNode in the parent branch.
                Dim detailNode As AdvancedDataGridView.TreeGridNode = FindNodeByPath(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(detailRows(ManifestKeyHolder.GetInt(228504)), ManifestDataHolder.GetString2(12743)))))
                Dim ownerNode As AdvancedDataGridView.TreeGridNode = FindNodeByPath(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(detailRows(ManifestKeyHolder.GetInt(228508)), ManifestDataHolder.GetString2(12887)))))
                ' This guard tests detailNode, not ownerNode. Emptiness is checked on
                ' detailNode and e, while ownerNode and detailNode are the ones restyled.
                If detailNode IsNot Nothing Then
                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(detailNode.Cells, ManifestKeyHolder.GetInt(228512)))))), "", ManifestKeyHolder.GetInt(228516) <> 0) = ManifestKeyHolder.GetInt(228520) And
                        App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228524)))))), "", ManifestKeyHolder.GetInt(228528) <> 0) = ManifestKeyHolder.GetInt(228532) And
                        App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(detailNode.Cells, ManifestKeyHolder.GetInt(228536)))))), "", ManifestKeyHolder.GetInt(228540) <> 0) = ManifestKeyHolder.GetInt(228544) And
                        App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228548)))))), "", ManifestKeyHolder.GetInt(228552) <> 0) = ManifestKeyHolder.GetInt(228556) Then
                        ' ownerNode is styled first, then detailNode. e is not restyled in this
                        ' path even though its cells were tested.
                        ToggleNodeFontFallback(ownerNode)
                        Dim nodeCells1 As Object = NodeAccessor.GetCells(ownerNode)
                        Dim nodeArgs1 As Object() = New Object(ManifestKeyHolder.GetInt(228560) - 1) {}
                        nodeArgs1(ManifestKeyHolder.GetInt(228564)) = ManifestKeyHolder.GetInt(228568)
                        Dim isMatch1 As Boolean = If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(nodeCells1, nodeArgs1, Nothing))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(228572)
                        Dim nodeCells2 As Object = NodeAccessor.GetCells(ownerNode)
                        Dim nodeArgs2 As Object() = New Object(ManifestKeyHolder.GetInt(228576) - 1) {}
                        nodeArgs2(ManifestKeyHolder.GetInt(228580)) = ManifestKeyHolder.GetInt(228584)
                        If isMatch1 And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(nodeCells2, nodeArgs2, Nothing))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(228588) Or ownerNode.HasChildren Then
                            ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(ownerNode.Cells, ManifestKeyHolder.GetInt(228592))), NodeStyleColorProvider.CreateDefault())
                        Else
                            ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(ownerNode.Cells, ManifestKeyHolder.GetInt(228596))), StyleColorReader.GetForeColor(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(ownerNode.Cells, ManifestKeyHolder.GetInt(228600)))))
                        End If
                        ' detailNode goes through the same font toggle and text-based colour
                        ' choice, using its own cells and HasChildren.
                        ToggleNodeFontFallback(detailNode)
                        Dim nodeCells3 As Object = NodeAccessor.GetCells(detailNode)
                        Dim nodeArgs3 As Object() = New Object(ManifestKeyHolder.GetInt(228604) - 1) {}
                        nodeArgs3(ManifestKeyHolder.GetInt(228608)) = ManifestKeyHolder.GetInt(228612)
                        Dim isMatch3 As Boolean = If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(nodeCells3, nodeArgs3, Nothing))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(228616)
                        Dim nodeCells4 As Object = NodeAccessor.GetCells(detailNode)
                        Dim nodeArgs4 As Object() = New Object(ManifestKeyHolder.GetInt(228620) - 1) {}
                        nodeArgs4(ManifestKeyHolder.GetInt(228624)) = ManifestKeyHolder.GetInt(228628)
                        If isMatch3 And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(nodeCells4, nodeArgs4, Nothing))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(228632) Or detailNode.HasChildren Then
                            ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(detailNode.Cells, ManifestKeyHolder.GetInt(228636))), NodeStyleColorProvider.CreateDefault())
                        Else
                            ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(detailNode.Cells, ManifestKeyHolder.GetInt(228640))), StyleColorReader.GetForeColor(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(detailNode.Cells, ManifestKeyHolder.GetInt(228644)))))
                        End If
                        Return
                    End If
                End If
                ' Without detailNode, ReconcileGridNodes receives ownerNode first and e second,
                ' as the parent branch does.
                If detailNode Is Nothing Then
                    ReconcileGridNodes(ownerNode, e)
                    Return
                End If
                ' detailNode and ownerNode are toggled and coloured. e is read only for the
                ' comparison and gets no colour or font change here.
                ToggleNodeFont(detailNode)
                ToggleNodeFont(ownerNode)
                ' If the two cells of e format to the same values as the matching two cells of
                ' detailNode, both detailNode and ownerNode get DefaultStyle. A single mismatch
                ' sends both to AlertStyle.
                If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228648)))))) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(detailNode.Cells, ManifestKeyHolder.GetInt(228652)))))) And
                    NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228656)))))) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(detailNode.Cells, ManifestKeyHolder.GetInt(228660)))))) Then
                    ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(detailNode.Cells, ManifestKeyHolder.GetInt(228664))), DefaultStyle.GetColor())
                    ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(ownerNode.Cells, ManifestKeyHolder.GetInt(228668))), DefaultStyle.GetColor())
                Else
                    ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(detailNode.Cells, ManifestKeyHolder.GetInt(228672))), AlertStyle.GetColor())
                    ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(ownerNode.Cells, ManifestKeyHolder.GetInt(228676))), AlertStyle.GetColor())
                End If
                Return
            End If
        Catch ar As Exception
            ' The exception is logged and ErrorHandler.Recover is called. Execution then continues
            ' into the trailing block, so a failed lookup still leaves e styled from its own text.
            ErrorLogger.LogException(ar)
            ErrorHandler.Recover()
        End Try

        ' This block runs when none of the three row sets passed its length check, or after an
        ' exception. It sits outside the Try, so a failure here reaches the caller.
        Dim tailCells1 As Object = NodeAccessor.GetCells(e)
        Dim tailArgs1 As Object() = New Object(ManifestKeyHolder.GetInt(228680) - 1) {}
        tailArgs1(ManifestKeyHolder.GetInt(228684)) = ManifestKeyHolder.GetInt(228688)
        ' Seven flags are chained with And, which does not short-circuit, so all eight cell reads
        ' run every time. tailMatch1 and tailMatch2 use the same search strings as the first and
        ' second text checks in the branches above.
        Dim tailMatch1 As Boolean = If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(tailCells1, tailArgs1, Nothing))))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(228692)
        Dim tailCells2 As Object = NodeAccessor.GetCells(e)
        Dim tailArgs2 As Object() = New Object(ManifestKeyHolder.GetInt(228696) - 1) {}
        tailArgs2(ManifestKeyHolder.GetInt(228700)) = ManifestKeyHolder.GetInt(228704)
        Dim tailMatch2 As Boolean = tailMatch1 And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(tailCells2, tailArgs2, Nothing))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(228708)
        Dim tailCells3 As Object = NodeAccessor.GetCells(e)
        Dim tailArgs3 As Object() = New Object(ManifestKeyHolder.GetInt(228712) - 1) {}
        tailArgs3(ManifestKeyHolder.GetInt(228716)) = ManifestKeyHolder.GetInt(228720)
        Dim tailMatch3 As Boolean = tailMatch2 And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(tailCells3, tailArgs3, Nothing))))), ManifestDataHolder.GetString2(158501)), 1, 0) = ManifestKeyHolder.GetInt(228724)
        Dim tailCells4 As Object = NodeAccessor.GetCells(e)
        Dim tailArgs4 As Object() = New Object(ManifestKeyHolder.GetInt(228728) - 1) {}
        tailArgs4(ManifestKeyHolder.GetInt(228732)) = ManifestKeyHolder.GetInt(228736)
        ' From here on, some search strings go through TextNormalizer.NormalizeKey before the
        ' search and others are used as stored. The cell text itself is always passed through
        ' Normalize.
        Dim tailMatch4 As Boolean = tailMatch3 And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(tailCells4, tailArgs4, Nothing))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135311))), 1, 0) = ManifestKeyHolder.GetInt(228740)
        Dim tailCells5 As Object = NodeAccessor.GetCells(e)
        Dim tailArgs5 As Object() = New Object(ManifestKeyHolder.GetInt(228744) - 1) {}
        tailArgs5(ManifestKeyHolder.GetInt(228748)) = ManifestKeyHolder.GetInt(228752)
        Dim tailMatch5 As Boolean = tailMatch4 And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(tailCells5, tailArgs5, Nothing))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(373605))), 1, 0) = ManifestKeyHolder.GetInt(228756)
        Dim tailCells6 As Object = NodeAccessor.GetCells(e)
        Dim tailArgs6 As Object() = New Object(ManifestKeyHolder.GetInt(228760) - 1) {}
        tailArgs6(ManifestKeyHolder.GetInt(228764)) = ManifestKeyHolder.GetInt(228768)
        Dim tailMatch6 As Boolean = tailMatch5 And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(tailCells6, tailArgs6, Nothing))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158534))), 1, 0) = ManifestKeyHolder.GetInt(228772)
        Dim tailCells7 As Object = NodeAccessor.GetCells(e)
        Dim tailArgs7 As Object() = New Object(ManifestKeyHolder.GetInt(228776) - 1) {}
        tailArgs7(ManifestKeyHolder.GetInt(228780)) = ManifestKeyHolder.GetInt(228784)
        Dim tailMatch7 As Boolean = tailMatch6 And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(tailCells7, tailArgs7, Nothing))))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(228788)
        Dim tailCells8 As Object = NodeAccessor.GetCells(e)
        Dim tailArgs8 As Object() = New Object(ManifestKeyHolder.GetInt(228792) - 1) {}
        tailArgs8(ManifestKeyHolder.GetInt(228796)) = ManifestKeyHolder.GetInt(228800)
        ' The grouping is the same as in the branches: (tailMatch7 And last check) Or
        ' e.HasChildren. A node with children therefore takes the default colour whatever the
        ' eight text checks return.
        If tailMatch7 And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(tailCells8, tailArgs8, Nothing))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158565))), 1, 0) = ManifestKeyHolder.GetInt(228804) Or e.HasChildren Then
            ' ToggleNodeFontFallback runs on both outcomes; only the colour source differs between
            ' them.
            ToggleNodeFontFallback(e)
            ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228808))), NodeStyleColorProvider.CreateDefault())
            Return
        End If
        ToggleNodeFontFallback(e)
        ' With no match and no children, e gets a fore colour read from one of its own cell
        ' styles, as in the else branches above.
        ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228812))), StyleColorReader.GetForeColor(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228816)))))
    End Sub

    ''' <summary>
    ''' Gives three cells of a node the colour from ForeColorProvider and a font with one family
    ''' name, with size and style set per cell. It reads neither the node's values nor any table
    ''' rows.
    ''' </summary>
    Private Sub StyleNodeCells(ByVal e As AdvancedDataGridView.TreeGridNode)
        ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228820))), ForeColorProvider.GetColor())
        ' The size comes from DecodeFloat and the style from an integer cast to FontStyle.
        ' FontStyle is a flags enumeration, so one value can combine styles such as Bold and
        ' Italic. FontFactory2.Create is called once for each cell.
        StyleFontSetter.SetFont(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228824))), FontFactory2.Create(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(228828), CType(ManifestKeyHolder.GetInt(228832), FontStyle)))
        ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228836))), ForeColorProvider.GetColor())
        StyleFontSetter.SetFont(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228840))), FontFactory2.Create(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(228844), CType(ManifestKeyHolder.GetInt(228848), FontStyle)))
        ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228852))), ForeColorProvider.GetColor())
        StyleFontSetter.SetFont(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(228856))), FontFactory2.Create(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(228860), CType(ManifestKeyHolder.GetInt(228864), FontStyle)))
    End Sub
End Class
