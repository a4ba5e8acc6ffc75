' Runs on a grid cell click and links CalendarTree's current node to the spreadsheet's active
' cell, or opens a tuple form for it, but only once LvlOfRounding is non-zero. A selectable node
' gets values copied between its own cells and fresh rows in its tables. A leaf node is first
' checked against WebCombo1's selection. Two address strings built from the active range and the
' AfterRow/AfterColumn offsets then go to LookupIdByCode, which decides whether the link is
' written at once, refused through the context menu, or written only after the user confirms. Each
' path that writes also adds rows to the form-level tables Prevdt and TagTable (and in some cases
' PrevDtDel and DtDel), which the other members of the partial class share, and then calls
' saveSelectedNode. The leaf path ends by refreshing lbl_Message from fixed total nodes and
' highlighting the node.
Imports AdvancedDataGridView

Partial Public Class frm_TagNotes
    Inherits Form

    ''' <summary>
    ''' The handler reads CalendarTree.CurrentNode and ignores sender and e, so the grid's current
    ''' node, not the clicked cell's coordinates, decides what happens. The top-level If picks
    ''' exactly one of three cases in this order: CanSelectNode first, then the CheckNodeFlags
    ''' value, then the leaf test. A node that has children and passes neither of the first two
    ''' tests falls through with no effect.
    ''' </summary>
    Private Sub HandleCellClick(sender As Object, e As DataGridViewCellEventArgs)
        ' matchNode and pairNode are declared at method scope, so they are not reset per loop
        ' iteration. The schedule loops below stop with Exit For as soon as one target node is
        ' handled or a lookup fails, so at most one target is processed and a stale value never
        ' carries into a second write.
        Dim matchNode As TreeGridNode = Nothing
        Dim pairNode As TreeGridNode = Nothing

        ' A zero rounding level blocks all linking. The message is shown and Frm_AutoFilDetaill is
        ' run modally, and the dialog results are not inspected. The level is then read again, so
        ' the handler goes on only if LvlOfRounding changed while the dialog was open. Otherwise
        ' it leaves before any node, table or sheet is touched.
        If LvlOfRounding = 0 Then
            Dim iMsgret As DialogResult = App.MessageDisplayer.ShowMessage(App.ManifestDataHolder.GetString2(448592))
            Dim iFillret As DialogResult = App.DialogRunner.RunDialog(New Frm_AutoFilDetaill())
            If LvlOfRounding = 0 Then
                Exit Sub
            End If
        End If

        ' Read once per click and used by every writing path. Items are picked by position with
        ' looked-up indices and end up in node cells and in the extra columns of the rows added
        ' below. The list therefore has to hold at least as many entries as the largest index
        ' used.
        Dim li_DelPeriod As List(Of String) = CollectSheetValues()
        ' First case: the node passes CanSelectNode. Its values are rearranged inside its own
        ' cells and tables without reading the spreadsheet. The AfterRow/AfterColumn offsets and
        ' LookupIdByCode play no part here.
        If CanSelectNode(CalendarTree.CurrentNode) Then
            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, App.EnumLookup.GetInt(328264)), App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, App.EnumLookup.GetInt(328268)))))
            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, App.EnumLookup.GetInt(328272)), App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, App.EnumLookup.GetInt(328276)))))
            ' The third cell gets a list item from li_DelPeriod after SessionState.Clean, not a
            ' value from the node. So the column reflects CollectSheetValues at the time of this
            ' click.
            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, App.EnumLookup.GetInt(328280)), App.SessionState.Clean(App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(328284))))

            ' The node's cell collection is indexed late-bound, and the entries at two positions
            ' are treated as DataTables and emptied. The CType cast throws InvalidCastException if
            ' either entry is not a DataTable. The rows added next go to tables fetched by their
            ' own looked-up positions.
            App.DataTableClearer.ClearRows(App.RowCollectionProvider.GetRows(CType(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), New Object() {App.EnumLookup.GetInt(328296)}, Nothing), DataTable)))
            App.DataTableClearer.ClearRows(App.RowCollectionProvider.GetRows(CType(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), New Object() {App.EnumLookup.GetInt(328308)}, Nothing), DataTable)))

            ' The six-value row layout repeats throughout the method. It holds a looked-up
            ' integer, a key got by late-bound calling the named member on the node's cells and
            ' formatted as a number, a cell value, an empty string, a second cell value converted
            ' to a key, and another empty string. AddRow places them by position, so the target
            ' table's column order must match.
            Dim drCurrent As DataRowCollection = App.RowCollectionProvider.GetRows(CType(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), New Object() {App.EnumLookup.GetInt(328320)}, Nothing), DataTable))
            Dim RowCurrent As DataRow = App.RowAdder.AddRow(drCurrent, New Object() {App.EnumLookup.GetInt(328332), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(328348)}, Nothing, Nothing, Nothing))), App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, App.EnumLookup.GetInt(328356))), "", App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, App.EnumLookup.GetInt(328368)))), ""})

            Dim drSecond As DataRowCollection = App.RowCollectionProvider.GetRows(CType(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), New Object() {App.EnumLookup.GetInt(328384)}, Nothing), DataTable))
            Dim RowSecond As DataRow = App.RowAdder.AddRow(drSecond, New Object() {App.EnumLookup.GetInt(328396), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(328412)}, Nothing, Nothing, Nothing))), App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, App.EnumLookup.GetInt(328420))), "", App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, App.EnumLookup.GetInt(328432)))), ""})

            Dim drPrevDel As DataRowCollection = App.RowCollectionProvider.GetRows(PrevDtDel)
            Dim DatDel As DataRow = App.RowAdder.AddRow(drPrevDel, New Object() {App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), New Object() {App.EnumLookup.GetInt(328456)}, Nothing))), ""})

            Dim drDel As DataRowCollection = App.RowCollectionProvider.GetRows(DtDel)
            Dim RowDelOne As DataRow = App.RowAdder.AddRow(drDel, New Object() {App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), New Object() {App.EnumLookup.GetInt(328480)}, Nothing))), ""})

            Dim drPrev As DataRowCollection = App.RowCollectionProvider.GetRows(Prevdt)
            ' Prevdt and TagTable get the same six-value layout as the node tables above. The keys
            ' and cell values are built again from the node for each table, not shared, so each
            ' table holds its own row.
            Dim insertDOne As DataRow = App.RowAdder.AddRow(drPrev, New Object() {App.EnumLookup.GetInt(328496), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(328512)}, Nothing, Nothing, Nothing))), App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, App.EnumLookup.GetInt(328520))), "", App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, App.EnumLookup.GetInt(328532)))), ""})

            Dim drAcc As DataRowCollection = App.RowCollectionProvider.GetRows(TagTable)
            Dim InsertOne As DataRow = App.RowAdder.AddRow(drAcc, New Object() {App.EnumLookup.GetInt(328548), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(328564)}, Nothing, Nothing, Nothing))), App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, App.EnumLookup.GetInt(328572))), "", App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, App.EnumLookup.GetInt(328584)))), ""})
            ' Saved only after every table has its row, so saveSelectedNode sees the node's cells
            ' and the shared tables in their updated state.
            Call saveSelectedNode()
        ElseIf CheckNodeFlags(CalendarTree.CurrentNode) = App.EnumLookup.GetInt(328592) Then

            ' Second case: CheckNodeFlags returns the looked-up value. A new frm_FillTouple is
            ' created and stored in FormRegistry.FillTupleForm on every such click, replacing any
            ' reference held there before.
            App.FormRegistry.FillTupleForm = New frm_FillTouple()
            ' The MDI parent is attached before the form is filled and shown, so it opens as a
            ' child of FormRegistry.MainForm.
            App.MdiParentSetter.Attach(App.FormRegistry.FillTupleForm, App.FormRegistry.MainForm)
            ' The id passed to SetFormFromID is not taken from the current node. It comes from a
            ' node found by name through GetNodeByName with no root node, read late-bound at a
            ' looked-up position and converted to Double. If that node is not found, reading its
            ' cells fails before the form is shown.
            App.FormRegistry.FillTupleForm.SetFormFromID(App.ManifestDataHolder.GetString2(422588), App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(GetNodeByName(App.ManifestDataHolder.GetString2(422588), Nothing, App.EnumLookup.GetInt(328596) <> 0)), New Object() {App.EnumLookup.GetInt(328608)}, Nothing))))
            ' Nothing is written to the current node or to the shared tables on this path, and
            ' saveSelectedNode is not called.
            App.FormShower.ShowForm(App.FormRegistry.FillTupleForm)

        ElseIf CalendarTree.CurrentNode.HasChildren = False Then

            ' Third case: a leaf node. SelNode is the node ResolveTargetNode returns for the
            ' current node. The name checks below read SelNode's cells, while the later writes go
            ' to the current node itself.
            Dim SelNode As TreeGridNode = ResolveTargetNode(CalendarTree.CurrentNode)
            ' Each of the three terms normalises a cell of SelNode to text and compares it with a
            ' normalised fixed key. A term is true when the comparison result differs from its
            ' looked-up value. VB's And evaluates every operand, so all three cells are read even
            ' when the first term is already false.
            Dim blnIsCurRoundOff As Boolean = App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(SelNode.Cells, App.EnumLookup.GetInt(328612)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(296165)), App.EnumLookup.GetInt(328616) <> 0) <> App.EnumLookup.GetInt(328620) And
                App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(SelNode.Cells, App.EnumLookup.GetInt(328624)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(112381)), App.EnumLookup.GetInt(328628) <> 0) <> App.EnumLookup.GetInt(328632) And
                App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(SelNode.Cells, App.EnumLookup.GetInt(328636)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(448673)), App.EnumLookup.GetInt(328640) <> 0) <> App.EnumLookup.GetInt(328644)
            ' Two more key comparisons on SelNode are added to blnIsCurRoundOff, so the validation
            ' below runs only when all five terms hold. When any one fails, the checks are skipped
            ' and the handler goes straight to building the address strings.
            If blnIsCurRoundOff And
                App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(SelNode.Cells, App.EnumLookup.GetInt(328648)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(111879)), App.EnumLookup.GetInt(328652) <> 0) <> App.EnumLookup.GetInt(328656) And
                App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(SelNode.Cells, App.EnumLookup.GetInt(328660)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(448738)), App.EnumLookup.GetInt(328664) <> 0) <> App.EnumLookup.GetInt(328668) Then
                ' A linked node is checked through its concept id in TagData. The other two
                ' branches cover unlinked nodes whose parent or ancestors carry a tag, and all
                ' three can stop the click before the sheet is touched.
                If IsLinkedNode(CalendarTree.CurrentNode) Then
                    Dim hcuNode As DataTable = App.TableAccess.GetTable(App.DataSetAccessor.GetTables(TagData), App.EnumLookup.GetInt(328672))
                    Dim strConcpt As String = App.ManifestDataHolder.GetString2(46450)
                    ' li_Cell comes from a row of the looked-up TagData table filtered by
                    ' strConcpt and the node's id. The row at a looked-up position of the filter
                    ' result is read, its named column is converted to a key, formatted and
                    ' rounded, and then cast with CInt. The filtered result is indexed directly,
                    ' so a matching row must exist before this line runs.
                    Dim li_Cell As Integer = CInt(App.IntegerConverter.RoundValue(App.NumberConverter.Format(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(hcuNode, App.FilterBuilder.BuildFilter(strConcpt, App.DoubleBoxer.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), New Object() {App.EnumLookup.GetInt(328684)}, Nothing))))))(App.EnumLookup.GetInt(328688)), App.ManifestDataHolder.GetString2(446139))))))
                    ' The same filter on li_Cell is run against two other TagData tables, and both
                    ' result counts must equal their looked-up values. Only then can the WebCombo1
                    ' checks below refuse the click. Both Select calls run every time because And
                    ' does not short-circuit.
                    If App.RowSelector2.Select(App.TableAccess.GetTable(App.DataSetAccessor.GetTables(TagData), App.EnumLookup.GetInt(328692)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43199), App.IndexBoxer.ToText(li_Cell))).Length = App.EnumLookup.GetInt(328696) And App.RowSelector2.Select(App.TableAccess.GetTable(App.DataSetAccessor.GetTables(TagData), App.EnumLookup.GetInt(328700)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43199), App.IndexBoxer.ToText(li_Cell))).Length = App.EnumLookup.GetInt(328704) Then
                        ' The combo's selected text is compared with the first fixed choice, and a
                        ' zero comparison result enters the block. The message is shown first,
                        ' then FocusNode moves to li_Cell, and Exit Sub ends the click with no
                        ' sheet or table change.
                        If App.StringComparer.CompareString(App.ComboSelection.GetSelectedText(WebCombo1), App.ManifestDataHolder.GetString2(218516), App.EnumLookup.GetInt(328708) <> 0) = 0 Then
                            Dim Msg As DialogResult = App.MessageDisplayer.ShowMessage(App.ManifestDataHolder.GetString2(448803))
                            FocusNode(li_Cell)
                            Exit Sub
                        End If
                        ' Same refusal for the second combo choice, with its own message. When the
                        ' combo shows neither choice, the linked node passes and the handler
                        ' continues to the address lookup.
                        If App.StringComparer.CompareString(App.ComboSelection.GetSelectedText(WebCombo1), App.ManifestDataHolder.GetString2(218543), App.EnumLookup.GetInt(328712) <> 0) = 0 Then
                            Dim Msg As DialogResult = App.MessageDisplayer.ShowMessage(App.ManifestDataHolder.GetString2(448947))
                            FocusNode(li_Cell)
                            Exit Sub
                        End If
                    End If
                ElseIf App.StringComparer.CompareString(App.StringConverter2.AsString(MapTagToStandard(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, App.EnumLookup.GetInt(328716)))))), "", App.EnumLookup.GetInt(328720) <> 0) <> 0 Then
                    ' Reached when the node is not linked but MapTagToStandard returns non-empty
                    ' text for the parent's key cell. Either combo choice refuses the click with a
                    ' message. There is no FocusNode call here because no li_Cell exists on this
                    ' path.
                    If App.StringComparer.CompareString(App.ComboSelection.GetSelectedText(WebCombo1), App.ManifestDataHolder.GetString2(218516), App.EnumLookup.GetInt(328724) <> 0) = 0 Then
                        Dim Msg As DialogResult = App.MessageDisplayer.ShowMessage(App.ManifestDataHolder.GetString2(449058))
                        Exit Sub
                    End If
                    If App.StringComparer.CompareString(App.ComboSelection.GetSelectedText(WebCombo1), App.ManifestDataHolder.GetString2(218543), App.EnumLookup.GetInt(328728) <> 0) = 0 Then
                        Dim Msg As DialogResult = App.MessageDisplayer.ShowMessage(App.ManifestDataHolder.GetString2(449188))
                        Exit Sub
                    End If
                ElseIf App.StringComparer.CompareString(App.StringConverter2.AsString(FindTagOnAncestors(CalendarTree.CurrentNode)), "", App.EnumLookup.GetInt(328732) <> 0) <> 0 Then
                    ' The last check walks up through FindTagOnAncestors and shows the same two
                    ' messages as the parent-tag branch. A node for which all three branch tests
                    ' fail goes on to be linked without any message.
                    If App.StringComparer.CompareString(App.ComboSelection.GetSelectedText(WebCombo1), App.ManifestDataHolder.GetString2(218516), App.EnumLookup.GetInt(328736) <> 0) = 0 Then
                        Dim Msg As DialogResult = App.MessageDisplayer.ShowMessage(App.ManifestDataHolder.GetString2(449058))
                        Exit Sub
                    End If
                    If App.StringComparer.CompareString(App.ComboSelection.GetSelectedText(WebCombo1), App.ManifestDataHolder.GetString2(218543), App.EnumLookup.GetInt(328740) <> 0) = 0 Then
                        Dim Msg As DialogResult = App.MessageDisplayer.ShowMessage(App.ManifestDataHolder.GetString2(449188))
                        Exit Sub
                    End If
                End If
            End If

            ' strF is the active cell's address text: its row, a separator string, its column, a
            ' second separator string and the sheet's column count, joined by ArrayJoiner. For
            ' example, with the active cell at row 5, column 3, the pieces are 5, 3 and the count.
            Dim strF As String = App.ArrayJoiner.JoinValues(New String() {App.IndexBoxer.ToText(App.RangeRowInfoReader.GetRowIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1))), App.ManifestDataHolder.GetString2(4555), App.IndexBoxer.ToText(App.RangeColumnInfoReader.GetColumnIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1))), App.ManifestDataHolder.GetString2(285665), App.IndexBoxer.ToText(App.SheetColumnCount.GetCount(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)))})
            ' strT uses the same pieces with AfterRow added to the row and AfterColumn to the
            ' column. With the cell at row 5, column 3, AfterRow 0 and AfterColumn 1, strT holds 5
            ' and 4, so the pair describes the active cell and its offset partner.
            Dim strT As String = App.ArrayJoiner.JoinValues(New String() {App.IndexBoxer.ToText(App.RangeRowInfoReader.GetRowIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterRow), App.ManifestDataHolder.GetString2(4555), App.IndexBoxer.ToText(App.RangeColumnInfoReader.GetColumnIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterColumn), App.ManifestDataHolder.GetString2(285665), App.IndexBoxer.ToText(App.SheetColumnCount.GetCount(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)))})
            ' LookupIdByCode maps the address pair to the id of a node that already uses it. A
            ' result of 0 leads to the direct write below. Any other value leads to the
            ' confirmation branch, where GetNode resolves that id to foundNode.
            Dim intFoundLeft As Integer = LookupIdByCode(strF, strT)
            If intFoundLeft = 0 Then
                ' Nobody holds the address, but the current node may already carry a link of its
                ' own. The row counts of two of its tables, read late-bound, are compared with
                ' looked-up limits, and Or makes either one enough.
                Dim blnHasRows As Boolean = App.RowCounter.Count(App.RowCollectionProvider.GetRows(CType(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), New Object() {App.EnumLookup.GetInt(328800)}, Nothing), DataTable))) > App.EnumLookup.GetInt(328804)
                If blnHasRows Or App.RowCounter.Count(App.RowCollectionProvider.GetRows(CType(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), New Object() {App.EnumLookup.GetInt(328816)}, Nothing), DataTable))) > App.EnumLookup.GetInt(328820) Then
                    ' An existing link shows ContextMenuStrip2 at the stored MouseX/MouseY
                    ' position instead of overwriting. Exit Sub comes before any sheet formatting
                    ' or row insertion, so the node stays as it was.
                    App.ContextMenuShower.ShowMenu(ContextMenuStrip2, CalendarTree, MouseX, MouseY)
                    Exit Sub
                End If
                Dim DtSpread As DataTable = App.DataTableDuplicator.Collect(CType(App.IndexedItemReader.GetItem(CType(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), ArrayList), App.EnumLookup.GetInt(328824)), DataTable))
                ' The sheet flag is set before the active range's interior colour index changes,
                ' and set twice more after it. The offset cell's member is then written and the
                ' flag is set one last time. Every call passes a looked-up Boolean, so the order
                ' of these calls must be kept with the writes between them.
                App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheetObject(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.EnumLookup.GetInt(328828) <> 0)
                App.InteriorColorSetter.SetColorIndex(App.InteriorGetter.GetInterior(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)), App.EnumLookup.GetInt(328832))
                App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheetObject(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.EnumLookup.GetInt(328836) <> 0)
                App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheetObject(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.EnumLookup.GetInt(328840) <> 0)
                Dim targetCell As Object = App.MemberInvoker2.InvokeSheetMember(App.ComInvoker.GetItem(App.SheetCellsGetter.GetCells(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.RangeRowInfoReader.GetRowIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterRow, App.RangeColumnInfoReader.GetColumnIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterColumn), Nothing, App.ManifestDataHolder.GetString2(297320), New Object() {}, Nothing, Nothing, Nothing)
                App.LateComplexSetter.InvokeSet(targetCell, Nothing, App.ManifestDataHolder.GetString2(297337), New Object() {App.EnumLookup.GetInt(328856)}, Nothing, Nothing, App.EnumLookup.GetInt(328860) <> 0, App.EnumLookup.GetInt(328864) <> 0)
                App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheetObject(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.EnumLookup.GetInt(328868) <> 0)

                ' The row for the node's first table comes from the offset cell. It holds a member
                ' value read through GetString2(33016), cleaned, with the separator removed and
                ' number-formatted, the offset cell's address text built as in strT, and two items
                ' from li_DelPeriod.
                Dim drRowCurrent As DataRowCollection = App.RowCollectionProvider.GetRows(CType(App.IndexedItemReader.GetItem(CType(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), ArrayList), App.EnumLookup.GetInt(328872)), DataTable))
                Dim RowCurrent As DataRow = App.RowAdder.AddRow(drRowCurrent, New Object() {App.EnumLookup.GetInt(328884), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(328900)}, Nothing, Nothing, Nothing))), App.NumberConverter.Format(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.MemberInvoker2.InvokeSheetMember(App.ComInvoker.GetItem(App.SheetCellsGetter.GetCells(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.RangeRowInfoReader.GetRowIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterRow, App.RangeColumnInfoReader.GetColumnIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterColumn), Nothing, App.ManifestDataHolder.GetString2(33016), New Object() {}, Nothing, Nothing, Nothing)))), App.ManifestDataHolder.GetString2(4555), "")), App.ArrayJoiner.JoinValues(New String() {App.IndexBoxer.ToText(App.RangeRowInfoReader.GetRowIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterRow), App.ManifestDataHolder.GetString2(4555), App.IndexBoxer.ToText(App.RangeColumnInfoReader.GetColumnIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterColumn), App.ManifestDataHolder.GetString2(285665), App.IndexBoxer.ToText(App.SheetColumnCount.GetCount(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)))}), App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(328944)), App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(328952))})

                Dim drprev As DataRowCollection = App.RowCollectionProvider.GetRows(Prevdt)
                ' The Prevdt row has the same layout but reads the offset cell through a different
                ' member, GetString2(6338). So the node table and Prevdt can hold different
                ' readings of the same cell.
                Dim RowPrev As DataRow = App.RowAdder.AddRow(drprev, New Object() {App.EnumLookup.GetInt(328964), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(328980)}, Nothing, Nothing, Nothing))), App.NumberConverter.Format(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.MemberInvoker2.InvokeSheetMember(App.ComInvoker.GetItem(App.SheetCellsGetter.GetCells(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.RangeRowInfoReader.GetRowIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterRow, App.RangeColumnInfoReader.GetColumnIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterColumn), Nothing, App.ManifestDataHolder.GetString2(6338), New Object() {}, Nothing, Nothing, Nothing)))), App.ManifestDataHolder.GetString2(4555), "")), App.ArrayJoiner.JoinValues(New String() {App.IndexBoxer.ToText(App.RangeRowInfoReader.GetRowIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterRow), App.ManifestDataHolder.GetString2(4555), App.IndexBoxer.ToText(App.RangeColumnInfoReader.GetColumnIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterColumn), App.ManifestDataHolder.GetString2(285665), App.IndexBoxer.ToText(App.SheetColumnCount.GetCount(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)))}), App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(329024)), App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(329032))})

                Dim drActive As DataRowCollection = App.RowCollectionProvider.GetRows(CType(App.IndexedItemReader.GetItem(CType(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), ArrayList), App.EnumLookup.GetInt(329036)), DataTable))
                ' This row and the TagTable row below read the active range itself, not the offset
                ' cell. Reflection.Missing.Value fills the optional argument of the COM value
                ' read. The address text has no AfterRow/AfterColumn added, so it matches strF.
                Dim RowActive As DataRow = App.RowAdder.AddRow(drActive, New Object() {App.EnumLookup.GetInt(329048), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(329064)}, Nothing, Nothing, Nothing))), App.NumberConverter.Format(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1), App.ValueUnwrapper.GetObject(Reflection.Missing.Value))))), App.ManifestDataHolder.GetString2(4555), "")), App.ArrayJoiner.JoinValues(New String() {App.IndexBoxer.ToText(App.RangeRowInfoReader.GetRowIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1))), App.ManifestDataHolder.GetString2(4555), App.IndexBoxer.ToText(App.RangeColumnInfoReader.GetColumnIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1))), App.ManifestDataHolder.GetString2(285665), App.IndexBoxer.ToText(App.SheetColumnCount.GetCount(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)))}), App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(329104)), App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(329112))})

                Dim drAcc As DataRowCollection = App.RowCollectionProvider.GetRows(TagTable)
                Dim RowAcc As DataRow = App.RowAdder.AddRow(drAcc, New Object() {App.EnumLookup.GetInt(329124), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(329140)}, Nothing, Nothing, Nothing))), App.NumberConverter.Format(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1), App.ValueUnwrapper.GetObject(Reflection.Missing.Value))))), App.ManifestDataHolder.GetString2(4555), "")), App.ArrayJoiner.JoinValues(New String() {App.IndexBoxer.ToText(App.RangeRowInfoReader.GetRowIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1))), App.ManifestDataHolder.GetString2(4555), App.IndexBoxer.ToText(App.RangeColumnInfoReader.GetColumnIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1))), App.ManifestDataHolder.GetString2(285665), App.IndexBoxer.ToText(App.SheetColumnCount.GetCount(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)))}), App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(329180)), App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(329188))})

                ' Two amount cells are filled the same way: the text value has the separator
                ' removed, is number-formatted, converted by ToAmount and then rounded by
                ' RoundAmountByLevel. The first comes from the active range and the second from
                ' the offset cell's GetString2(6338) member.
                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, App.EnumLookup.GetInt(329192)), RoundAmountByLevel(App.DoubleFormatter.ToAmount(App.NumberConverter.Format(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1), App.ValueUnwrapper.GetObject(Reflection.Missing.Value))))), App.ManifestDataHolder.GetString2(4555), "")))))
                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, App.EnumLookup.GetInt(329196)), RoundAmountByLevel(App.DoubleFormatter.ToAmount(App.NumberConverter.Format(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.MemberInvoker2.InvokeSheetMember(App.ComInvoker.GetItem(App.SheetCellsGetter.GetCells(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.RangeRowInfoReader.GetRowIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterRow, App.RangeColumnInfoReader.GetColumnIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterColumn), Nothing, App.ManifestDataHolder.GetString2(6338), New Object() {}, Nothing, Nothing, Nothing)))), App.ManifestDataHolder.GetString2(4555), "")))))
                ' The node's period cell is filled from li_DelPeriod. The same list positions fill
                ' the extra columns of the four rows added above.
                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, App.EnumLookup.GetInt(329204)), App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(329208)))

                ' In VB, And binds tighter than Or, so the second line is one term: a linked node
                ' whose resolved node's key cell compares to empty as looked up. The other terms
                ' compare the resolved node's cell and the parent's cell with fixed keys. One of
                ' the parent keys is tested twice, which doesn't change the result.
                Dim blnIsParentGroup As Boolean = App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, App.EnumLookup.GetInt(329212)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(446595)), App.EnumLookup.GetInt(329216) <> 0) = App.EnumLookup.GetInt(329220) Or
                    IsLinkedNode(CalendarTree.CurrentNode) And App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, App.EnumLookup.GetInt(329224)))))), "", App.EnumLookup.GetInt(329228) <> 0) = App.EnumLookup.GetInt(329232) Or
                    App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, App.EnumLookup.GetInt(329236)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(446648)), App.EnumLookup.GetInt(329240) <> 0) = App.EnumLookup.GetInt(329244) Or
                    App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, App.EnumLookup.GetInt(329248)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(446711)), App.EnumLookup.GetInt(329252) <> 0) = App.EnumLookup.GetInt(329256) Or
                    App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, App.EnumLookup.GetInt(329260)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(446782)), App.EnumLookup.GetInt(329264) <> 0) = App.EnumLookup.GetInt(329268) Or
                    App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, App.EnumLookup.GetInt(329272)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(446845)), App.EnumLookup.GetInt(329276) <> 0) = App.EnumLookup.GetInt(329280) Or
                    App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, App.EnumLookup.GetInt(329284)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(446912)), App.EnumLookup.GetInt(329288) <> 0) = App.EnumLookup.GetInt(329292) Or
                    App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, App.EnumLookup.GetInt(329296)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(446959)), App.EnumLookup.GetInt(329300) <> 0) = App.EnumLookup.GetInt(329304) Or
                    App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, App.EnumLookup.GetInt(329308)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(446648)), App.EnumLookup.GetInt(329312) <> 0) = App.EnumLookup.GetInt(329316) Or
                    App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, App.EnumLookup.GetInt(329320)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(447034)), App.EnumLookup.GetInt(329324) <> 0) = App.EnumLookup.GetInt(329328)
                ' A parent-group match hands the update to AppendNodeRows with the parent's id,
                ' converted through Double, rounded and cast with CInt. Otherwise WriteNodeAmounts
                ' works on the current node and may trigger the schedule copy below.
                If blnIsParentGroup Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, App.EnumLookup.GetInt(329332)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(447111)), App.EnumLookup.GetInt(329336) <> 0) = App.EnumLookup.GetInt(329340) Then
                    AppendNodeRows(CInt(App.IntegerConverter.RoundValue(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(CalendarTree.CurrentNode.Parent), New Object() {App.EnumLookup.GetInt(329352)}, Nothing))))))
                Else
                    WriteNodeAmounts(CInt(App.IntegerConverter.RoundValue(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), New Object() {App.EnumLookup.GetInt(329364)}, Nothing))))), CalendarTree.CurrentNode)
                    ' The schedule copy runs only when the resolved node's key cell matches one of
                    ' two fixed keys. It works on TagData rows, not on the spreadsheet, so the
                    ' active cell plays no further part.
                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, App.EnumLookup.GetInt(329368)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(447192)), App.EnumLookup.GetInt(329372) <> 0) = App.EnumLookup.GetInt(329376) Or
                        App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, App.EnumLookup.GetInt(329380)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(447257)), App.EnumLookup.GetInt(329384) <> 0) = App.EnumLookup.GetInt(329388) Then
                        ' The schedule rows come from a looked-up TagData table with a fixed
                        ' filter text. Each row's id column is turned into an integer and looked
                        ' up only under ResolveTargetNode's node, so ids that point outside that
                        ' subtree give Nothing and are skipped.
                        Dim drSchedule As DataRow() = App.RowSelector2.Select(App.TableAccess.GetTable(App.DataSetAccessor.GetTables(TagData), App.EnumLookup.GetInt(329392)), App.ManifestDataHolder.GetString2(447326))
                        For Each drRow As DataRow In drSchedule
                            Dim targetNode As TreeGridNode = GetNode(CInt(App.IntegerConverter.RoundValue(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drRow, App.ManifestDataHolder.GetString2(26016)))))), ResolveTargetNode(CalendarTree.CurrentNode))
                            If targetNode IsNot Nothing Then
                                Dim totalNode As TreeGridNode
                                ' Candidate source rows come from another TagData table with its
                                ' own fixed filter. The loop below keeps the first one whose id
                                ' resolves to a node under the same subtree.
                                Dim drSource As DataRow() = App.RowSelector2.Select(App.TableAccess.GetTable(App.DataSetAccessor.GetTables(TagData), App.EnumLookup.GetInt(329400)), App.ManifestDataHolder.GetString2(447445))
                                ' The first source row that resolves to a node decides matchNode.
                                ' When none resolves, or the total node is missing, the target is
                                ' left unchanged.
                                For Each drSrc As DataRow In drSource
                                    matchNode = GetNode(CInt(App.IntegerConverter.RoundValue(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drSrc, App.ManifestDataHolder.GetString2(26016)))))), ResolveTargetNode(CalendarTree.CurrentNode))
                                    If matchNode IsNot Nothing Then
                                        Exit For
                                    End If
                                Next
                                ' totalNode is found by a fixed name under the resolved node.
                                ' Because the source loop has already ended, the Exit For below
                                ' leaves the schedule loop itself, so one failed lookup stops the
                                ' copy for every remaining schedule row.
                                totalNode = GetNodeByName(App.ManifestDataHolder.GetString2(447570), ResolveTargetNode(CalendarTree.CurrentNode), App.EnumLookup.GetInt(329412) <> 0)
                                If matchNode Is Nothing OrElse totalNode Is Nothing Then
                                    Exit For
                                End If
                                ' Each of the two target cells is set from matchNode's cell and
                                ' totalNode's cell. Both are cleaned, converted to text, formatted
                                ' and joined with +, so the result follows the type
                                ' NumberConverter.Format returns. The same column pair is read
                                ' from both source nodes.
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(329416)), App.NumberConverter.Format(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(matchNode.Cells, App.EnumLookup.GetInt(329420))))))) + App.NumberConverter.Format(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(totalNode.Cells, App.EnumLookup.GetInt(329424))))))))
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(329428)), App.NumberConverter.Format(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(matchNode.Cells, App.EnumLookup.GetInt(329432))))))) + App.NumberConverter.Format(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(totalNode.Cells, App.EnumLookup.GetInt(329436))))))))
                                ' The target node's two tables are emptied before fresh rows are
                                ' added, as in the first case. The row values are then read back
                                ' from the target cells just written, so the writes must come
                                ' first.
                                App.DataTableClearer.ClearRows(App.RowCollectionProvider.GetRows(CType(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(targetNode), New Object() {App.EnumLookup.GetInt(329448)}, Nothing), DataTable)))
                                App.DataTableClearer.ClearRows(App.RowCollectionProvider.GetRows(CType(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(targetNode), New Object() {App.EnumLookup.GetInt(329460)}, Nothing), DataTable)))

                                Dim drTargetCur As DataRowCollection = App.RowCollectionProvider.GetRows(CType(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(targetNode), New Object() {App.EnumLookup.GetInt(329472)}, Nothing), DataTable))
                                ' The target's rows use the six-value layout. The third and fifth
                                ' values come from its own updated cells, not from the sheet, and
                                ' are passed through SessionState.Clean.
                                Dim RowTargetCur As DataRow = App.RowAdder.AddRow(drTargetCur, New Object() {App.EnumLookup.GetInt(329484), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(targetNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(329500)}, Nothing, Nothing, Nothing))), App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(329508)))))), "", App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(329520)))))), ""})

                                Dim drTargetSecond As DataRowCollection = App.RowCollectionProvider.GetRows(CType(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(targetNode), New Object() {App.EnumLookup.GetInt(329536)}, Nothing), DataTable))
                                Dim RowTargetSecond As DataRow = App.RowAdder.AddRow(drTargetSecond, New Object() {App.EnumLookup.GetInt(329548), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(targetNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(329564)}, Nothing, Nothing, Nothing))), App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(329572)))))), "", App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(329584)))))), ""})

                                Dim drTargetPrevDel As DataRowCollection = App.RowCollectionProvider.GetRows(PrevDtDel)
                                ' PrevDtDel and DtDel get the target node's value as Double, so
                                ' the copied node is recorded in the shared tables just as the
                                ' first case records the current node.
                                Dim RowTargetPrevDel As DataRow = App.RowAdder.AddRow(drTargetPrevDel, New Object() {App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(targetNode), New Object() {App.EnumLookup.GetInt(329608)}, Nothing))), ""})

                                Dim drTargetDel As DataRowCollection = App.RowCollectionProvider.GetRows(DtDel)
                                Dim RowTargetDel As DataRow = App.RowAdder.AddRow(drTargetDel, New Object() {App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(targetNode), New Object() {App.EnumLookup.GetInt(329632)}, Nothing))), ""})

                                Dim drTargetPrev As DataRowCollection = App.RowCollectionProvider.GetRows(Prevdt)
                                Dim RowTargetPrev As DataRow = App.RowAdder.AddRow(drTargetPrev, New Object() {App.EnumLookup.GetInt(329648), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(targetNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(329664)}, Nothing, Nothing, Nothing))), App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(329672)))))), "", App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(329684)))))), ""})

                                Dim drTargetAcc As DataRowCollection = App.RowCollectionProvider.GetRows(TagTable)
                                Dim RowTargetAcc As DataRow = App.RowAdder.AddRow(drTargetAcc, New Object() {App.EnumLookup.GetInt(329700), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(targetNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(329716)}, Nothing, Nothing, Nothing))), App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(329724)))))), "", App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(329736)))))), ""})
                                ' Only the first schedule row whose target resolves is processed.
                                ' After its rows are added the loop ends, so later schedule rows
                                ' never change anything on this click.
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' SetRegularFont and saveSelectedNode run whether AppendNodeRows or
                ' WriteNodeAmounts was chosen, and whether or not a schedule copy happened.
                SetRegularFont(CalendarTree.CurrentNode)
                Call saveSelectedNode()
            ElseIf CInt(App.MessageBoxPresenter.ShowBox(App.ManifestDataHolder.GetString2(449285), App.ManifestDataHolder.GetString2(449404), CType(App.EnumLookup.GetInt(329748), MessageBoxButtons), CType(App.EnumLookup.GetInt(329752), MessageBoxIcon))) = App.EnumLookup.GetInt(329756) Then
                ' The node that already holds this address is processed before the row check only
                ' when it is the clicked node itself; any other node is processed after the check,
                ' so a click that ends at the context menu leaves that node's link in place.
                Dim foundNode As TreeGridNode = GetNode(intFoundLeft, Nothing)
                If foundNode Is CalendarTree.CurrentNode Then ProcessNodeNotes(foundNode, App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(329760)))
                ' The row-count test here reads the node's tables through IndexedItemReader. The
                ' unlinked path reads them through LateIndexReader. Both decide whether to show the
                ' menu instead of writing.
                If App.RowCounter.Count(App.RowCollectionProvider.GetRows(CType(App.IndexedItemReader.GetItem(CType(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), ArrayList), App.EnumLookup.GetInt(329764)), DataTable))) > App.EnumLookup.GetInt(329768) Or App.RowCounter.Count(App.RowCollectionProvider.GetRows(CType(App.IndexedItemReader.GetItem(CType(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), ArrayList), App.EnumLookup.GetInt(329772)), DataTable))) > App.EnumLookup.GetInt(329776) Then
                    App.ContextMenuShower.ShowMenu(ContextMenuStrip2, CalendarTree, MouseX, MouseY)
                    Exit Sub
                End If
                If foundNode IsNot CalendarTree.CurrentNode Then ProcessNodeNotes(foundNode, App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(329760)))
                Dim DtSpread As DataTable = App.DataTableDuplicator.Collect(CType(App.IndexedItemReader.GetItem(CType(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), ArrayList), App.EnumLookup.GetInt(329780)), DataTable))
                ' The sheet flag calls, colour change and offset-cell property write follow the
                ' same order as the direct write, with their own looked-up values. They run only
                ' after the row-count check above has passed.
                App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheetObject(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.EnumLookup.GetInt(329784) <> 0)
                App.InteriorColorSetter.SetColorIndex(App.InteriorGetter.GetInterior(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)), App.EnumLookup.GetInt(329788))
                App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheetObject(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.EnumLookup.GetInt(329792) <> 0)
                App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheetObject(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.EnumLookup.GetInt(329796) <> 0)
                Dim targetCell As Object = App.MemberInvoker2.InvokeSheetMember(App.ComInvoker.GetItem(App.SheetCellsGetter.GetCells(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.RangeRowInfoReader.GetRowIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterRow, App.RangeColumnInfoReader.GetColumnIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterColumn), Nothing, App.ManifestDataHolder.GetString2(297320), New Object() {}, Nothing, Nothing, Nothing)
                App.LateComplexSetter.InvokeSet(targetCell, Nothing, App.ManifestDataHolder.GetString2(297337), New Object() {App.EnumLookup.GetInt(329812)}, Nothing, Nothing, App.EnumLookup.GetInt(329816) <> 0, App.EnumLookup.GetInt(329820) <> 0)
                App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheetObject(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.EnumLookup.GetInt(329824) <> 0)

                Dim drRowCurrent As DataRowCollection = App.RowCollectionProvider.GetRows(CType(App.IndexedItemReader.GetItem(CType(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), ArrayList), App.EnumLookup.GetInt(329828)), DataTable))
                ' The four rows and the three node cells below repeat the direct-write layout. The
                ' address texts include AfterRow/AfterColumn for the node table and Prevdt, but
                ' not for the active-range rows.
                Dim RowCurrent As DataRow = App.RowAdder.AddRow(drRowCurrent, New Object() {App.EnumLookup.GetInt(329840), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(329856)}, Nothing, Nothing, Nothing))), App.NumberConverter.Format(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.MemberInvoker2.InvokeSheetMember(App.ComInvoker.GetItem(App.SheetCellsGetter.GetCells(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.RangeRowInfoReader.GetRowIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterRow, App.RangeColumnInfoReader.GetColumnIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterColumn), Nothing, App.ManifestDataHolder.GetString2(33016), New Object() {}, Nothing, Nothing, Nothing)))), App.ManifestDataHolder.GetString2(4555), "")), App.ArrayJoiner.JoinValues(New String() {App.IndexBoxer.ToText(App.RangeRowInfoReader.GetRowIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterRow), App.ManifestDataHolder.GetString2(4555), App.IndexBoxer.ToText(App.RangeColumnInfoReader.GetColumnIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterColumn), App.ManifestDataHolder.GetString2(285665), App.IndexBoxer.ToText(App.SheetColumnCount.GetCount(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)))}), App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(329900)), App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(329908))})

                Dim drprev As DataRowCollection = App.RowCollectionProvider.GetRows(Prevdt)
                Dim RowPrev As DataRow = App.RowAdder.AddRow(drprev, New Object() {App.EnumLookup.GetInt(329920), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(329936)}, Nothing, Nothing, Nothing))), App.NumberConverter.Format(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.MemberInvoker2.InvokeSheetMember(App.ComInvoker.GetItem(App.SheetCellsGetter.GetCells(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.RangeRowInfoReader.GetRowIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterRow, App.RangeColumnInfoReader.GetColumnIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterColumn), Nothing, App.ManifestDataHolder.GetString2(6338), New Object() {}, Nothing, Nothing, Nothing)))), App.ManifestDataHolder.GetString2(4555), "")), App.ArrayJoiner.JoinValues(New String() {App.IndexBoxer.ToText(App.RangeRowInfoReader.GetRowIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterRow), App.ManifestDataHolder.GetString2(4555), App.IndexBoxer.ToText(App.RangeColumnInfoReader.GetColumnIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterColumn), App.ManifestDataHolder.GetString2(285665), App.IndexBoxer.ToText(App.SheetColumnCount.GetCount(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)))}), App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(329980)), App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(329988))})

                Dim drActive As DataRowCollection = App.RowCollectionProvider.GetRows(CType(App.IndexedItemReader.GetItem(CType(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), ArrayList), App.EnumLookup.GetInt(329992)), DataTable))
                Dim RowActive As DataRow = App.RowAdder.AddRow(drActive, New Object() {App.EnumLookup.GetInt(330004), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(330020)}, Nothing, Nothing, Nothing))), App.NumberConverter.Format(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1), App.ValueUnwrapper.GetObject(Reflection.Missing.Value))))), App.ManifestDataHolder.GetString2(4555), "")), App.ArrayJoiner.JoinValues(New String() {App.IndexBoxer.ToText(App.RangeRowInfoReader.GetRowIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1))), App.ManifestDataHolder.GetString2(4555), App.IndexBoxer.ToText(App.RangeColumnInfoReader.GetColumnIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1))), App.ManifestDataHolder.GetString2(285665), App.IndexBoxer.ToText(App.SheetColumnCount.GetCount(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)))}), App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(330060)), App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(330068))})

                Dim drAcc As DataRowCollection = App.RowCollectionProvider.GetRows(TagTable)
                Dim RowAcc As DataRow = App.RowAdder.AddRow(drAcc, New Object() {App.EnumLookup.GetInt(330080), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(330096)}, Nothing, Nothing, Nothing))), App.NumberConverter.Format(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1), App.ValueUnwrapper.GetObject(Reflection.Missing.Value))))), App.ManifestDataHolder.GetString2(4555), "")), App.ArrayJoiner.JoinValues(New String() {App.IndexBoxer.ToText(App.RangeRowInfoReader.GetRowIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1))), App.ManifestDataHolder.GetString2(4555), App.IndexBoxer.ToText(App.RangeColumnInfoReader.GetColumnIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1))), App.ManifestDataHolder.GetString2(285665), App.IndexBoxer.ToText(App.SheetColumnCount.GetCount(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)))}), App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(330136)), App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(330144))})

                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, App.EnumLookup.GetInt(330148)), RoundAmountByLevel(App.DoubleFormatter.ToAmount(App.NumberConverter.Format(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetValue(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1), App.ValueUnwrapper.GetObject(Reflection.Missing.Value))))), App.ManifestDataHolder.GetString2(4555), "")))))
                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, App.EnumLookup.GetInt(330152)), RoundAmountByLevel(App.DoubleFormatter.ToAmount(App.NumberConverter.Format(App.StringReplacer.Replace(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.MemberInvoker2.InvokeSheetMember(App.ComInvoker.GetItem(App.SheetCellsGetter.GetCells(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.RangeRowInfoReader.GetRowIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterRow, App.RangeColumnInfoReader.GetColumnIndex(App.ActiveRangeGetter.GetActiveRange(AxSpreadsheet1)) + AfterColumn), Nothing, App.ManifestDataHolder.GetString2(6338), New Object() {}, Nothing, Nothing, Nothing)))), App.ManifestDataHolder.GetString2(4555), "")))))
                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, App.EnumLookup.GetInt(330160)), App.ListAccess.GetItem(li_DelPeriod, App.EnumLookup.GetInt(330164)))

                ' The parent-group test is the same as in the direct-write path. With And binding
                ' before Or, the IsLinkedNode term is again paired only with the empty-key
                ' comparison on its line.
                Dim blnIsParentGroup As Boolean = App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, App.EnumLookup.GetInt(330168)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(446595)), App.EnumLookup.GetInt(330172) <> 0) = App.EnumLookup.GetInt(330176) Or
                    IsLinkedNode(CalendarTree.CurrentNode) And App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, App.EnumLookup.GetInt(330180)))))), "", App.EnumLookup.GetInt(330184) <> 0) = App.EnumLookup.GetInt(330188) Or
                    App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, App.EnumLookup.GetInt(330192)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(446648)), App.EnumLookup.GetInt(330196) <> 0) = App.EnumLookup.GetInt(330200) Or
                    App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, App.EnumLookup.GetInt(330204)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(446711)), App.EnumLookup.GetInt(330208) <> 0) = App.EnumLookup.GetInt(330212) Or
                    App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, App.EnumLookup.GetInt(330216)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(446782)), App.EnumLookup.GetInt(330220) <> 0) = App.EnumLookup.GetInt(330224) Or
                    App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, App.EnumLookup.GetInt(330228)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(446845)), App.EnumLookup.GetInt(330232) <> 0) = App.EnumLookup.GetInt(330236) Or
                    App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, App.EnumLookup.GetInt(330240)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(446912)), App.EnumLookup.GetInt(330244) <> 0) = App.EnumLookup.GetInt(330248) Or
                    App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, App.EnumLookup.GetInt(330252)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(446959)), App.EnumLookup.GetInt(330256) <> 0) = App.EnumLookup.GetInt(330260) Or
                    App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, App.EnumLookup.GetInt(330264)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(446648)), App.EnumLookup.GetInt(330268) <> 0) = App.EnumLookup.GetInt(330272) Or
                    App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, App.EnumLookup.GetInt(330276)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(447034)), App.EnumLookup.GetInt(330280) <> 0) = App.EnumLookup.GetInt(330284)
                If blnIsParentGroup Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, App.EnumLookup.GetInt(330288)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(447111)), App.EnumLookup.GetInt(330292) <> 0) = App.EnumLookup.GetInt(330296) Then
                    AppendNodeRows(CInt(App.IntegerConverter.RoundValue(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(CalendarTree.CurrentNode.Parent), New Object() {App.EnumLookup.GetInt(330308)}, Nothing))))))
                Else
                    WriteNodeAmounts(CInt(App.IntegerConverter.RoundValue(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), New Object() {App.EnumLookup.GetInt(330320)}, Nothing))))), CalendarTree.CurrentNode)
                    If App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, App.EnumLookup.GetInt(330324)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(447192)), App.EnumLookup.GetInt(330328) <> 0) = App.EnumLookup.GetInt(330332) Or
                        App.StringComparer.CompareString(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, App.EnumLookup.GetInt(330336)))))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(447257)), App.EnumLookup.GetInt(330340) <> 0) = App.EnumLookup.GetInt(330344) Then
                        Dim drSchedule As DataRow() = App.RowSelector2.Select(App.TableAccess.GetTable(App.DataSetAccessor.GetTables(TagData), App.EnumLookup.GetInt(330348)), App.ManifestDataHolder.GetString2(447326))
                        For Each drRow As DataRow In drSchedule
                            Dim targetNode As TreeGridNode = GetNode(CInt(App.IntegerConverter.RoundValue(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drRow, App.ManifestDataHolder.GetString2(26016)))))), ResolveTargetNode(CalendarTree.CurrentNode))
                            If targetNode IsNot Nothing Then
                                Dim totalNode As TreeGridNode
                                Dim drSource As DataRow() = App.RowSelector2.Select(App.TableAccess.GetTable(App.DataSetAccessor.GetTables(TagData), App.EnumLookup.GetInt(330356)), App.ManifestDataHolder.GetString2(447445))
                                ' The first source row that resolves wins. When none resolves, or
                                ' the total node is missing, the target is left unchanged.
                                For Each drSrc As DataRow In drSource
                                    ' This copy stores its source in pairNode rather than
                                    ' matchNode. Otherwise the schedule handling follows the
                                    ' direct-write path, including the early exit when the source
                                    ' or total node is missing.
                                    pairNode = GetNode(CInt(App.IntegerConverter.RoundValue(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drSrc, App.ManifestDataHolder.GetString2(26016)))))), ResolveTargetNode(CalendarTree.CurrentNode))
                                    If pairNode IsNot Nothing Then
                                        Exit For
                                    End If
                                Next
                                ' totalNode is searched again under the resolved node for each
                                ' schedule row that resolves. Either lookup returning Nothing ends
                                ' the schedule loop with the target unchanged.
                                totalNode = GetNodeByName(App.ManifestDataHolder.GetString2(447570), ResolveTargetNode(CalendarTree.CurrentNode), App.EnumLookup.GetInt(330368) <> 0)
                                If pairNode Is Nothing OrElse totalNode Is Nothing Then
                                    Exit For
                                End If
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(330372)), App.NumberConverter.Format(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(pairNode.Cells, App.EnumLookup.GetInt(330376))))))) + App.NumberConverter.Format(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(totalNode.Cells, App.EnumLookup.GetInt(330380))))))))
                                App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(330384)), App.NumberConverter.Format(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(pairNode.Cells, App.EnumLookup.GetInt(330388))))))) + App.NumberConverter.Format(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(totalNode.Cells, App.EnumLookup.GetInt(330392))))))))
                                App.DataTableClearer.ClearRows(App.RowCollectionProvider.GetRows(CType(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(targetNode), New Object() {App.EnumLookup.GetInt(330404)}, Nothing), DataTable)))
                                App.DataTableClearer.ClearRows(App.RowCollectionProvider.GetRows(CType(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(targetNode), New Object() {App.EnumLookup.GetInt(330416)}, Nothing), DataTable)))

                                Dim drTargetCur As DataRowCollection = App.RowCollectionProvider.GetRows(CType(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(targetNode), New Object() {App.EnumLookup.GetInt(330428)}, Nothing), DataTable))
                                Dim RowTargetCur As DataRow = App.RowAdder.AddRow(drTargetCur, New Object() {App.EnumLookup.GetInt(330440), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(targetNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(330456)}, Nothing, Nothing, Nothing))), App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(330464)))))), "", App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(330476)))))), ""})

                                Dim drTargetSecond As DataRowCollection = App.RowCollectionProvider.GetRows(CType(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(targetNode), New Object() {App.EnumLookup.GetInt(330492)}, Nothing), DataTable))
                                Dim RowTargetSecond As DataRow = App.RowAdder.AddRow(drTargetSecond, New Object() {App.EnumLookup.GetInt(330504), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(targetNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(330520)}, Nothing, Nothing, Nothing))), App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(330528)))))), "", App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(330540)))))), ""})

                                Dim drTargetPrevDel As DataRowCollection = App.RowCollectionProvider.GetRows(PrevDtDel)
                                Dim RowTargetPrevDel As DataRow = App.RowAdder.AddRow(drTargetPrevDel, New Object() {App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(targetNode), New Object() {App.EnumLookup.GetInt(330564)}, Nothing))), ""})

                                Dim drTargetDel As DataRowCollection = App.RowCollectionProvider.GetRows(DtDel)
                                Dim RowTargetDel As DataRow = App.RowAdder.AddRow(drTargetDel, New Object() {App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(targetNode), New Object() {App.EnumLookup.GetInt(330588)}, Nothing))), ""})

                                Dim drTargetPrev As DataRowCollection = App.RowCollectionProvider.GetRows(Prevdt)
                                Dim RowTargetPrev As DataRow = App.RowAdder.AddRow(drTargetPrev, New Object() {App.EnumLookup.GetInt(330604), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(targetNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(330620)}, Nothing, Nothing, Nothing))), App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(330628)))))), "", App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(330640)))))), ""})

                                Dim drTargetAcc As DataRowCollection = App.RowCollectionProvider.GetRows(TagTable)
                                Dim RowTargetAcc As DataRow = App.RowAdder.AddRow(drTargetAcc, New Object() {App.EnumLookup.GetInt(330656), App.NumberConverter.Format(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(App.NodeAccessor.GetCells(targetNode), Nothing, App.ManifestDataHolder.GetString2(446219), New Object() {App.EnumLookup.GetInt(330672)}, Nothing, Nothing, Nothing))), App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(330680)))))), "", App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(targetNode.Cells, App.EnumLookup.GetInt(330692)))))), ""})
                                ' As in the direct path, only the first resolving schedule target
                                ' is copied and recorded in the shared tables.
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' Reached only after the user confirms the message box. A different answer skips
                ' all writes, but the label refresh and the highlight below still run.
                SetRegularFont(CalendarTree.CurrentNode)
                Call saveSelectedNode()
            End If

            ' The label refresh sits inside the leaf case, so it runs after a direct write, a
            ' confirmed relink, or a declined relink, but not after an early Exit Sub. The first
            ' combo choice shows two differences between fixed nodes.
            If App.StringComparer.CompareString(App.ComboSelection.GetSelectedText(WebCombo1), App.ManifestDataHolder.GetString2(218516), App.EnumLookup.GetInt(330704) <> 0) = 0 Then
                Try
                    ' rootNode is searched with no root, and the two compared nodes are searched
                    ' under it. If any of them is missing, reading its cells throws
                    ' NullReferenceException, which the Catch turns into a cleared label and a
                    ' message.
                    Dim rootNode As TreeGridNode = GetNodeByName(App.ManifestDataHolder.GetString2(296165), Nothing, App.EnumLookup.GetInt(330708) <> 0)
                    Dim firstNode As TreeGridNode = GetNodeByName(App.ManifestDataHolder.GetString2(296222), rootNode, App.EnumLookup.GetInt(330712) <> 0)
                    Dim secondNode As TreeGridNode = GetNodeByName(App.ManifestDataHolder.GetString2(296251), rootNode, App.EnumLookup.GetInt(330716) <> 0)
                    ' Each difference subtracts secondNode's value from firstNode's in the same
                    ' column. For example, firstNode holding 1500 and 900 and secondNode 1200 and
                    ' 900 give 300 and 0, joined with fixed texts by JoinParts.
                    App.LabelTextSetter.SetText(lbl_Message, App.FilterBuilder2.JoinParts(App.ManifestDataHolder.GetString2(448505), App.DoubleBoxer.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(firstNode.Cells, App.EnumLookup.GetInt(330720))))) - App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(secondNode.Cells, App.EnumLookup.GetInt(330724)))))), App.ManifestDataHolder.GetString2(296379), App.DoubleBoxer.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(firstNode.Cells, App.EnumLookup.GetInt(330728))))) - App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(secondNode.Cells, App.EnumLookup.GetInt(330732))))))))
                Catch ss As Exception
                    ' On any exception the label is emptied before the message, so no earlier
                    ' total stays on screen while the message is shown.
                    App.LabelTextSetter.SetText(lbl_Message, "")
                    Dim Msg As DialogResult = App.MessageDisplayer.ShowMessage(App.ManifestDataHolder.GetString2(296418))
                End Try
            ElseIf App.StringComparer.CompareString(App.ComboSelection.GetSelectedText(WebCombo1), App.ManifestDataHolder.GetString2(218543), App.EnumLookup.GetInt(330736) <> 0) = 0 Then
                Try
                    ' The second combo choice reads two columns of a single named node under its
                    ' own root and shows them as they are, without any subtraction.
                    Dim rootNode As TreeGridNode = GetNodeByName(App.ManifestDataHolder.GetString2(112381), Nothing, App.EnumLookup.GetInt(330740) <> 0)
                    Dim resultNode As TreeGridNode = GetNodeByName(App.ManifestDataHolder.GetString2(296507), rootNode, App.EnumLookup.GetInt(330744) <> 0)
                    App.LabelTextSetter.SetText(lbl_Message, App.FilterBuilder2.JoinParts(App.ManifestDataHolder.GetString2(296534), App.DoubleBoxer.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(resultNode.Cells, App.EnumLookup.GetInt(330748)))))), App.ManifestDataHolder.GetString2(296379), App.DoubleBoxer.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(resultNode.Cells, App.EnumLookup.GetInt(330752))))))))
                Catch yy As Exception
                    App.LabelTextSetter.SetText(lbl_Message, "")
                    ' Any failure, including a missing node, empties the label and shows this
                    ' choice's own message, the same way the first choice's Catch does.
                    Dim Msg As DialogResult = App.MessageDisplayer.ShowMessage(App.ManifestDataHolder.GetString2(296605))
                End Try
            End If
            ' Or evaluates both IsSubScheduleNode and IsLinkedNode. If either is true,
            ' ApplyNodeHighlight gets the node's id, read late-bound, converted through Double,
            ' rounded and cast with CInt.
            If IsSubScheduleNode(CalendarTree.CurrentNode) Or IsLinkedNode(CalendarTree.CurrentNode) Then
                Dim blnHighlighted As Boolean = ApplyNodeHighlight(CInt(App.IntegerConverter.RoundValue(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(App.NodeAccessor.GetCells(CalendarTree.CurrentNode), New Object() {App.EnumLookup.GetInt(330764)}, Nothing))))))
            End If
        End If
    End Sub
End Class
