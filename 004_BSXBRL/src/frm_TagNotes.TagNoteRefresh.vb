' Rebuilds the tag and note tables for the node selected in CalendarTree after a spreadsheet edit,
' but only when the year combo box is at index 0. It first makes sure DtDel and PrevDtDel each
' hold a key row for the node. It then writes note rows for both tag tables stored on the node,
' replaces the node's filtered rows in Prevdt and TagTable, and marks the active cell in
' AxSpreadsheet1. Next it appends matching rows built from the active cell and from the cell
' offset by AfterRow and AfterColumn, and copies the amounts onto the node. Finally it hands off
' to AppendNodeRows or WriteNodeAmounts, and for some nodes copies summed amounts onto one related
' node.
Option Strict Off
Option Explicit On
Imports AdvancedDataGridView
Imports App

Partial Public Class frm_TagNotes
    Inherits Form

    ''' <summary>
    ''' Reads and writes shared form state: DtDel, PrevDtDel, Prevdt, TagTable, TagData, AfterRow,
    ''' AfterColumn, the spreadsheet control and the current tree node. Because of this, it needs
    ''' CalendarTree.CurrentNode to be set, and the later steps that use Parent need that node to
    ''' have a parent.
    ''' </summary>
    Private Sub RefreshTagNoteTables()
        ' The sheet values are collected once, before anything else. The same list then feeds the
        ' last two fields of all four appended rows and one node cell, so every copy gets the same
        ' pair of values.
        Dim sheetValues As List(Of String) = CollectSheetValues()
        Dim textBoxTags, dropDownTags As DataTable
        Dim tagRow As DataRow
        Dim tagRef As String
        Dim dropDownRow As DataRow
        Dim dropDownRef As String
        Dim prevRow As DataRow
        Dim curRow As DataRow
        Dim noteRow As DataRow
        ' targetNode is the node that receives the combined amounts and the new rows. The loop
        ' near the end reassigns it for each selected note row.
        Dim targetNode As TreeGridNode
        ' sourceNode starts as Nothing and is declared outside the loops. It keeps the last node
        ' it found, so its value carries across iterations and is not reset for each note row.
        Dim sourceNode As TreeGridNode = Nothing
        Dim keyArgs As Object()
        Dim rowValues As Object()
        Dim addressParts As String()
        ' Everything below runs only when the year selector is at index 0. For any other index the
        ' method returns without changing any table, cell or tree node.
        If ComboSelectedIndexReader.GetSelectedIndex(Cmb_SelectYear) = 0 Then
            ' Each keyArgs array is a one-slot index list for a late-bound read from the current
            ' node's cells. Its size and the slot it fills both come from ManifestKeyHolder. The
            ' array is rebuilt before each read instead of being reused.
            keyArgs = New Object(ManifestKeyHolder.GetInt(325396) - 1) {}
            keyArgs(ManifestKeyHolder.GetInt(325400)) = ManifestKeyHolder.GetInt(325404)
            ' This is a duplicate guard. If DtDel already has a row matching the node's key, no
            ' delete-key rows are added. With no match, one row goes into DtDel and one into
            ' PrevDtDel, so the two tables gain a key row together.
            If RowSelector2.Select(DtDel, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(46450), KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(CalendarTree.CurrentNode), keyArgs, Nothing)))).Length = 0 Then
                rowValues = New Object(ManifestKeyHolder.GetInt(325408) - 1) {}
                keyArgs = New Object(ManifestKeyHolder.GetInt(325416) - 1) {}
                keyArgs(ManifestKeyHolder.GetInt(325420)) = ManifestKeyHolder.GetInt(325424)
                ' The key is read from the node through the late-bound getter, converted by
                ' KeyConverter and formatted by NumberConverter. The second field of this row is
                ' set to an empty string.
                rowValues(ManifestKeyHolder.GetInt(325412)) = NumberConverter.Format(KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(CalendarTree.CurrentNode), keyArgs, Nothing)))
                rowValues(ManifestKeyHolder.GetInt(325428)) = ""
                RowAdder.AddRow(RowCollectionProvider.GetRows(DtDel), rowValues)

                rowValues = New Object(ManifestKeyHolder.GetInt(325432) - 1) {}
                keyArgs = New Object(ManifestKeyHolder.GetInt(325440) - 1) {}
                keyArgs(ManifestKeyHolder.GetInt(325444)) = ManifestKeyHolder.GetInt(325448)
                ' The row for PrevDtDel is built in the same way as the row for DtDel, using its
                ' own index constants, and is added right after it.
                rowValues(ManifestKeyHolder.GetInt(325436)) = NumberConverter.Format(KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(CalendarTree.CurrentNode), keyArgs, Nothing)))
                rowValues(ManifestKeyHolder.GetInt(325452)) = ""
                RowAdder.AddRow(RowCollectionProvider.GetRows(PrevDtDel), rowValues)
            End If

            ' The tag table held in one cell of the node is copied before the loop. The loop then
            ' walks the copy, so anything WriteNoteRow does to the node's table does not affect
            ' the iteration.
            textBoxTags = DataTableDuplicator.CopyTable(IndexedItemReader.GetItem(NodeAccessor.GetCells(CalendarTree.CurrentNode), ManifestKeyHolder.GetInt(325456)))
            For Each tagRow In RowCollectionProvider.GetRows(textBoxTags)
                Try
                    ' Any exception from reading, cleaning or writing a single tag is caught and
                    ' dropped. A row that has a bad or missing reference is skipped, and the loop
                    ' moves on to the next row.
                    tagRef = SessionState.Clean(RowFieldReader.GetColumnValue(tagRow, ManifestDataHolder.GetString2(297277)))
                    WriteNoteRow(tagRef)
                Catch ex As Exception
                End Try
            Next

            ' The second tag table on the node gets the same treatment: it is copied, then every
            ' row's reference is cleaned and passed to WriteNoteRow, and per-row failures are
            ' ignored.
            dropDownTags = DataTableDuplicator.CopyTable(IndexedItemReader.GetItem(NodeAccessor.GetCells(CalendarTree.CurrentNode), ManifestKeyHolder.GetInt(325460)))
            For Each dropDownRow In RowCollectionProvider.GetRows(dropDownTags)
                Try
                    dropDownRef = SessionState.Clean(RowFieldReader.GetColumnValue(dropDownRow, ManifestDataHolder.GetString2(297277)))
                    WriteNoteRow(dropDownRef)
                Catch ex As Exception
                End Try
            Next

            keyArgs = New Object(ManifestKeyHolder.GetInt(325464) - 1) {}
            keyArgs(ManifestKeyHolder.GetInt(325468)) = ManifestKeyHolder.GetInt(325472)
            ' Rows of Prevdt that match the node's key under this filter are passed one by one to
            ' DataRowImporter.ImportRow, with Prevdt's own row collection as the destination.
            For Each prevRow In RowSelector2.Select(Prevdt, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(CalendarTree.CurrentNode), keyArgs, Nothing))))
                DataRowImporter.ImportRow(RowCollectionProvider.GetRows(Prevdt), prevRow)
            Next
            ' After the import, the table stored in this cell of the node is emptied, before new
            ' rows are appended to it further down.
            DataTableClearer.Clear(RowCollectionProvider.GetRows(IndexedItemReader.GetItem(NodeAccessor.GetCells(CalendarTree.CurrentNode), ManifestKeyHolder.GetInt(325484))))

            keyArgs = New Object(ManifestKeyHolder.GetInt(325488) - 1) {}
            keyArgs(ManifestKeyHolder.GetInt(325492)) = ManifestKeyHolder.GetInt(325496)
            ' TagTable goes through the same steps: rows matching the node key are imported into
            ' its own rows, and then the matching table stored on the node is cleared.
            For Each curRow In RowSelector2.Select(TagTable, FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), KeyConverter.ToKey(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(CalendarTree.CurrentNode), keyArgs, Nothing))))
                DataRowImporter.ImportRow(RowCollectionProvider.GetRows(TagTable), curRow)
            Next
            DataTableClearer.Clear(RowCollectionProvider.GetRows(IndexedItemReader.GetItem(NodeAccessor.GetCells(CalendarTree.CurrentNode), ManifestKeyHolder.GetInt(325508))))

            ' Each SetSheetFlag call passes a boolean taken from ManifestKeyHolder, and these
            ' calls bracket the cell changes. The order matters: the first call comes before the
            ' active cell's interior colour index is set, and the next two come before the offset
            ' cell is changed.
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(AxSpreadsheet1)), ManifestKeyHolder.GetInt(325512) <> 0)
            InteriorColorSetter.SetColorIndex(InteriorGetter.GetInterior(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)), ManifestKeyHolder.GetInt(325516))
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(AxSpreadsheet1)), ManifestKeyHolder.GetInt(325520) <> 0)
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(AxSpreadsheet1)), ManifestKeyHolder.GetInt(325524) <> 0)
            ' The target cell is the one offset from the active cell by AfterRow rows and
            ' AfterColumn columns. For example, if the active cell is at row 5, column 3 and
            ' AfterRow is 1 and AfterColumn is 0, the target is row 6, column 3. A member is
            ' invoked on it with an empty argument array.
            Dim targetCell As Object = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(SheetCellsGetter.GetCells(SheetAccessor.GetWorksheet(AxSpreadsheet1)), RangeRowInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterRow, RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterColumn), Nothing, ManifestDataHolder.GetString2(297320), New Object(ManifestKeyHolder.GetInt(325528) - 1) {}, Nothing, Nothing, Nothing)
            Dim callArgs As Object() = New Object(ManifestKeyHolder.GetInt(325532) - 1) {}
            callArgs(ManifestKeyHolder.GetInt(325536)) = ManifestKeyHolder.GetInt(325540)
            ' A late-bound property set is applied to the result with one argument from
            ' ManifestKeyHolder. The final SetSheetFlag call then runs once the cell change is
            ' complete.
            LateComplexSetter.InvokeSet(targetCell, Nothing, ManifestDataHolder.GetString2(297337), callArgs, Nothing, Nothing, ManifestKeyHolder.GetInt(325544) <> 0, ManifestKeyHolder.GetInt(325548) <> 0)
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(SheetAccessor.GetWorksheet(AxSpreadsheet1)), ManifestKeyHolder.GetInt(325552) <> 0)

            ' First of four rows built in the same way. It holds a fixed value, the node's key,
            ' the offset cell's value with one separator string removed, an address text and two
            ' sheet values. The row is added to a table held in the node's cells.
            rowValues = New Object(ManifestKeyHolder.GetInt(325560) - 1) {}
            rowValues(ManifestKeyHolder.GetInt(325564)) = ManifestKeyHolder.GetInt(325568)
            keyArgs = New Object(ManifestKeyHolder.GetInt(325576) - 1) {}
            keyArgs(ManifestKeyHolder.GetInt(325580)) = ManifestKeyHolder.GetInt(325584)
            rowValues(ManifestKeyHolder.GetInt(325572)) = NumberConverter.Format(KeyConverter.ToKey(MemberInvoker2.InvokeSheetMember(NodeAccessor.GetCells(CalendarTree.CurrentNode), Nothing, ManifestDataHolder.GetString2(446219), keyArgs, Nothing, Nothing, Nothing)))
            ' The offset cell's member value is cleaned and turned into a string. Every occurrence
            ' of the separator string is then removed before NumberConverter.Format runs, so the
            ' separator does not reach the number conversion.
            rowValues(ManifestKeyHolder.GetInt(325588)) = NumberConverter.Format(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(SheetCellsGetter.GetCells(SheetAccessor.GetWorksheet(AxSpreadsheet1)), RangeRowInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterRow, RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterColumn), Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(325592) - 1) {}, Nothing, Nothing, Nothing))), ManifestDataHolder.GetString2(4555), ""))
            ' The address text is joined from five parts: row, separator, column, another fixed
            ' string and the sheet's column count. For example, row 6 and column 3 with a count of
            ' 20 produce the text 6, separator, 3, the second string, 20, in that order.
            addressParts = New String(ManifestKeyHolder.GetInt(325600) - 1) {}
            addressParts(ManifestKeyHolder.GetInt(325604)) = IndexBoxer.ToText(RangeRowInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterRow)
            addressParts(ManifestKeyHolder.GetInt(325608)) = ManifestDataHolder.GetString2(4555)
            addressParts(ManifestKeyHolder.GetInt(325612)) = IndexBoxer.ToText(RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterColumn)
            addressParts(ManifestKeyHolder.GetInt(325616)) = ManifestDataHolder.GetString2(285665)
            addressParts(ManifestKeyHolder.GetInt(325620)) = IndexBoxer.ToText(SheetColumnCount.GetCount(SheetAccessor.GetWorksheet(AxSpreadsheet1)))
            rowValues(ManifestKeyHolder.GetInt(325596)) = ArrayJoiner.JoinValues(addressParts)
            ' The two sheet-value fields use fixed list positions from ManifestKeyHolder. If
            ' sheetValues is shorter than those positions, this read depends on how
            ' ListAccess.GetItem handles an index that is out of range.
            rowValues(ManifestKeyHolder.GetInt(325624)) = ListAccess.GetItem(sheetValues, ManifestKeyHolder.GetInt(325628))
            rowValues(ManifestKeyHolder.GetInt(325632)) = ListAccess.GetItem(sheetValues, ManifestKeyHolder.GetInt(325636))
            RowAdder.AddRow(RowCollectionProvider.GetRows(IndexedItemReader.GetItem(NodeAccessor.GetCells(CalendarTree.CurrentNode), ManifestKeyHolder.GetInt(325556))), rowValues)

            ' Second row, with the same content as the first, but it is added to Prevdt instead of
            ' the node's table.
            rowValues = New Object(ManifestKeyHolder.GetInt(325640) - 1) {}
            rowValues(ManifestKeyHolder.GetInt(325644)) = ManifestKeyHolder.GetInt(325648)
            keyArgs = New Object(ManifestKeyHolder.GetInt(325656) - 1) {}
            keyArgs(ManifestKeyHolder.GetInt(325660)) = ManifestKeyHolder.GetInt(325664)
            rowValues(ManifestKeyHolder.GetInt(325652)) = NumberConverter.Format(KeyConverter.ToKey(MemberInvoker2.InvokeSheetMember(NodeAccessor.GetCells(CalendarTree.CurrentNode), Nothing, ManifestDataHolder.GetString2(446219), keyArgs, Nothing, Nothing, Nothing)))
            rowValues(ManifestKeyHolder.GetInt(325668)) = NumberConverter.Format(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(SheetCellsGetter.GetCells(SheetAccessor.GetWorksheet(AxSpreadsheet1)), RangeRowInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterRow, RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterColumn), Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(325672) - 1) {}, Nothing, Nothing, Nothing))), ManifestDataHolder.GetString2(4555), ""))
            addressParts = New String(ManifestKeyHolder.GetInt(325680) - 1) {}
            addressParts(ManifestKeyHolder.GetInt(325684)) = IndexBoxer.ToText(RangeRowInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterRow)
            addressParts(ManifestKeyHolder.GetInt(325688)) = ManifestDataHolder.GetString2(4555)
            addressParts(ManifestKeyHolder.GetInt(325692)) = IndexBoxer.ToText(RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterColumn)
            addressParts(ManifestKeyHolder.GetInt(325696)) = ManifestDataHolder.GetString2(285665)
            addressParts(ManifestKeyHolder.GetInt(325700)) = IndexBoxer.ToText(SheetColumnCount.GetCount(SheetAccessor.GetWorksheet(AxSpreadsheet1)))
            rowValues(ManifestKeyHolder.GetInt(325676)) = ArrayJoiner.JoinValues(addressParts)
            rowValues(ManifestKeyHolder.GetInt(325704)) = ListAccess.GetItem(sheetValues, ManifestKeyHolder.GetInt(325708))
            rowValues(ManifestKeyHolder.GetInt(325712)) = ListAccess.GetItem(sheetValues, ManifestKeyHolder.GetInt(325716))
            RowAdder.AddRow(RowCollectionProvider.GetRows(Prevdt), rowValues)

            ' Third row. Unlike the first two, it takes the value and the address from the active
            ' cell itself, without adding AfterRow or AfterColumn, and adds the row to a different
            ' table held in the node's cells.
            rowValues = New Object(ManifestKeyHolder.GetInt(325724) - 1) {}
            rowValues(ManifestKeyHolder.GetInt(325728)) = ManifestKeyHolder.GetInt(325732)
            keyArgs = New Object(ManifestKeyHolder.GetInt(325740) - 1) {}
            keyArgs(ManifestKeyHolder.GetInt(325744)) = ManifestKeyHolder.GetInt(325748)
            rowValues(ManifestKeyHolder.GetInt(325736)) = NumberConverter.Format(KeyConverter.ToKey(MemberInvoker2.InvokeSheetMember(NodeAccessor.GetCells(CalendarTree.CurrentNode), Nothing, ManifestDataHolder.GetString2(446219), keyArgs, Nothing, Nothing, Nothing)))
            ' The active cell's value is read with Missing.Value as the optional argument. The
            ' separator string is then stripped in the same way as for the offset cell before
            ' formatting.
            rowValues(ManifestKeyHolder.GetInt(325752)) = NumberConverter.Format(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(RangeValueReader.GetValue(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1), System.Reflection.Missing.Value))), ManifestDataHolder.GetString2(4555), ""))
            addressParts = New String(ManifestKeyHolder.GetInt(325760) - 1) {}
            addressParts(ManifestKeyHolder.GetInt(325764)) = IndexBoxer.ToText(RangeRowInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)))
            addressParts(ManifestKeyHolder.GetInt(325768)) = ManifestDataHolder.GetString2(4555)
            addressParts(ManifestKeyHolder.GetInt(325772)) = IndexBoxer.ToText(RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)))
            addressParts(ManifestKeyHolder.GetInt(325776)) = ManifestDataHolder.GetString2(285665)
            addressParts(ManifestKeyHolder.GetInt(325780)) = IndexBoxer.ToText(SheetColumnCount.GetCount(SheetAccessor.GetWorksheet(AxSpreadsheet1)))
            rowValues(ManifestKeyHolder.GetInt(325756)) = ArrayJoiner.JoinValues(addressParts)
            rowValues(ManifestKeyHolder.GetInt(325784)) = ListAccess.GetItem(sheetValues, ManifestKeyHolder.GetInt(325788))
            rowValues(ManifestKeyHolder.GetInt(325792)) = ListAccess.GetItem(sheetValues, ManifestKeyHolder.GetInt(325796))
            RowAdder.AddRow(RowCollectionProvider.GetRows(IndexedItemReader.GetItem(NodeAccessor.GetCells(CalendarTree.CurrentNode), ManifestKeyHolder.GetInt(325720))), rowValues)

            ' Fourth row, with the same active-cell content as the third, added to TagTable.
            rowValues = New Object(ManifestKeyHolder.GetInt(325800) - 1) {}
            rowValues(ManifestKeyHolder.GetInt(325804)) = ManifestKeyHolder.GetInt(325808)
            keyArgs = New Object(ManifestKeyHolder.GetInt(325816) - 1) {}
            keyArgs(ManifestKeyHolder.GetInt(325820)) = ManifestKeyHolder.GetInt(325824)
            rowValues(ManifestKeyHolder.GetInt(325812)) = NumberConverter.Format(KeyConverter.ToKey(MemberInvoker2.InvokeSheetMember(NodeAccessor.GetCells(CalendarTree.CurrentNode), Nothing, ManifestDataHolder.GetString2(446219), keyArgs, Nothing, Nothing, Nothing)))
            rowValues(ManifestKeyHolder.GetInt(325828)) = NumberConverter.Format(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(RangeValueReader.GetValue(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1), System.Reflection.Missing.Value))), ManifestDataHolder.GetString2(4555), ""))
            addressParts = New String(ManifestKeyHolder.GetInt(325836) - 1) {}
            addressParts(ManifestKeyHolder.GetInt(325840)) = IndexBoxer.ToText(RangeRowInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)))
            addressParts(ManifestKeyHolder.GetInt(325844)) = ManifestDataHolder.GetString2(4555)
            addressParts(ManifestKeyHolder.GetInt(325848)) = IndexBoxer.ToText(RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)))
            addressParts(ManifestKeyHolder.GetInt(325852)) = ManifestDataHolder.GetString2(285665)
            addressParts(ManifestKeyHolder.GetInt(325856)) = IndexBoxer.ToText(SheetColumnCount.GetCount(SheetAccessor.GetWorksheet(AxSpreadsheet1)))
            rowValues(ManifestKeyHolder.GetInt(325832)) = ArrayJoiner.JoinValues(addressParts)
            rowValues(ManifestKeyHolder.GetInt(325860)) = ListAccess.GetItem(sheetValues, ManifestKeyHolder.GetInt(325864))
            rowValues(ManifestKeyHolder.GetInt(325868)) = ListAccess.GetItem(sheetValues, ManifestKeyHolder.GetInt(325872))
            RowAdder.AddRow(RowCollectionProvider.GetRows(TagTable), rowValues)

            ' Three node cells are updated. The first gets the active cell's value, with the
            ' separator stripped, formatted as an amount and rounded by RoundAmountByLevel.
            CellWriter.SetValue(CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, ManifestKeyHolder.GetInt(325876)), RoundAmountByLevel(DoubleFormatter.FormatAmount(NumberConverter.Format(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(RangeValueReader.GetValue(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1), System.Reflection.Missing.Value))), ManifestDataHolder.GetString2(4555), "")))))
            ' The second gets the offset cell's member value, with the same stripping, amount
            ' formatting and rounding.
            CellWriter.SetValue(CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, ManifestKeyHolder.GetInt(325880)), RoundAmountByLevel(DoubleFormatter.FormatAmount(NumberConverter.Format(StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(SheetCellsGetter.GetCells(SheetAccessor.GetWorksheet(AxSpreadsheet1)), RangeRowInfoReader.GetRow(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterRow, RangeColumnInfoReader.GetColumn(ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterColumn), Nothing, ManifestDataHolder.GetString2(6338), New Object(ManifestKeyHolder.GetInt(325884) - 1) {}, Nothing, Nothing, Nothing))), ManifestDataHolder.GetString2(4555), "")))))
            ' The third copies one entry of sheetValues unchanged.
            CellWriter.SetValue(CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Cells, ManifestKeyHolder.GetInt(325888)), ListAccess.GetItem(sheetValues, ManifestKeyHolder.GetInt(325892)))

            ' The branch is taken if any test matches. One test compares a cell of the resolved
            ' target node with a text. Another requires IsLinkedNode and an empty resolved cell,
            ' and And binds tighter than Or here. The rest compare cells of the parent node with
            ' fixed texts. Because Or and And do not short-circuit, every operand is evaluated, so
            ' the node must have a Parent even when the first test already matches.
            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, ManifestKeyHolder.GetInt(325896)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(446595)), ManifestKeyHolder.GetInt(325900) <> 0) = ManifestKeyHolder.GetInt(325904) _
                Or IsLinkedNode(CalendarTree.CurrentNode) And App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, ManifestKeyHolder.GetInt(325908)))))), "", ManifestKeyHolder.GetInt(325912) <> 0) = ManifestKeyHolder.GetInt(325916) _
                Or App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, ManifestKeyHolder.GetInt(325920)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(446648)), ManifestKeyHolder.GetInt(325924) <> 0) = ManifestKeyHolder.GetInt(325928) _
                Or App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, ManifestKeyHolder.GetInt(325932)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(446711)), ManifestKeyHolder.GetInt(325936) <> 0) = ManifestKeyHolder.GetInt(325940) _
                Or App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, ManifestKeyHolder.GetInt(325944)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(446782)), ManifestKeyHolder.GetInt(325948) <> 0) = ManifestKeyHolder.GetInt(325952) _
                Or App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, ManifestKeyHolder.GetInt(325956)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(446845)), ManifestKeyHolder.GetInt(325960) <> 0) = ManifestKeyHolder.GetInt(325964) _
                Or App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, ManifestKeyHolder.GetInt(325968)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(446912)), ManifestKeyHolder.GetInt(325972) <> 0) = ManifestKeyHolder.GetInt(325976) _
                Or App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, ManifestKeyHolder.GetInt(325980)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(446959)), ManifestKeyHolder.GetInt(325984) <> 0) = ManifestKeyHolder.GetInt(325988) _
                Or App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, ManifestKeyHolder.GetInt(325992)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(446648)), ManifestKeyHolder.GetInt(325996) <> 0) = ManifestKeyHolder.GetInt(326000) _
                Or App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, ManifestKeyHolder.GetInt(326004)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(447034)), ManifestKeyHolder.GetInt(326008) <> 0) = ManifestKeyHolder.GetInt(326012) _
                Or App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(CalendarTree.CurrentNode.Parent.Cells, ManifestKeyHolder.GetInt(326016)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(447111)), ManifestKeyHolder.GetInt(326020) <> 0) = ManifestKeyHolder.GetInt(326024) Then
                ' For a matching node, the parent's key is read, turned into a whole number and
                ' passed to AppendNodeRows. The method then returns, so WriteNodeAmounts and the
                ' later copy step are skipped.
                keyArgs = New Object(ManifestKeyHolder.GetInt(326028) - 1) {}
                keyArgs(ManifestKeyHolder.GetInt(326032)) = ManifestKeyHolder.GetInt(326036)
                AppendNodeRows(CInt(IntegerConverter.ToWhole(DoubleConverter.ToDouble(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(CalendarTree.CurrentNode.Parent), keyArgs, Nothing)))))
                Return
            End If

            ' Any node that did not match the tests above reaches this point. WriteNodeAmounts
            ' receives the current node's own key as a whole number, together with the node
            ' itself.
            keyArgs = New Object(ManifestKeyHolder.GetInt(326040) - 1) {}
            keyArgs(ManifestKeyHolder.GetInt(326044)) = ManifestKeyHolder.GetInt(326048)
            WriteNodeAmounts(CInt(IntegerConverter.ToWhole(DoubleConverter.ToDouble(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(CalendarTree.CurrentNode), keyArgs, Nothing)))), CalendarTree.CurrentNode)

            ' The final copy step runs only when the resolved target node's cell matches one of
            ' two texts. Otherwise the method ends after WriteNodeAmounts.
            If App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, ManifestKeyHolder.GetInt(326052)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(447192)), ManifestKeyHolder.GetInt(326056) <> 0) = ManifestKeyHolder.GetInt(326060) _
                Or App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(ResolveTargetNode(CalendarTree.CurrentNode).Cells, ManifestKeyHolder.GetInt(326064)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(447257)), ManifestKeyHolder.GetInt(326068) <> 0) = ManifestKeyHolder.GetInt(326072) Then
                ' Note rows come from one table of TagData, under a fixed filter. Each row's id
                ' column is resolved to a node under the resolved target node. Rows that do not
                ' resolve to a node are skipped.
                For Each noteRow In RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(TagData), ManifestKeyHolder.GetInt(326076)), ManifestDataHolder.GetString2(447326))
                    targetNode = GetNode(CInt(IntegerConverter.ToWhole(DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(noteRow, ManifestDataHolder.GetString2(26016))))), ResolveTargetNode(CalendarTree.CurrentNode))
                    If targetNode IsNot Nothing Then
                        Dim totalNode As TreeGridNode
                        ' Rows from a second TagData table are scanned in order, and the loop
                        ' stops at the first one whose id resolves to a node. That first node
                        ' becomes the source for the amounts.
                        For Each sourceRow As DataRow In RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(TagData), ManifestKeyHolder.GetInt(326084)), ManifestDataHolder.GetString2(447445))
                            sourceNode = GetNode(CInt(IntegerConverter.ToWhole(DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(sourceRow, ManifestDataHolder.GetString2(26016))))), ResolveTargetNode(CalendarTree.CurrentNode))
                            If sourceNode IsNot Nothing Then
                                Exit For
                            End If
                        Next
                        ' The total node is looked up by a fixed name under the resolved target
                        ' node. The boolean passed with it comes from ManifestKeyHolder.
                        totalNode = GetNodeByName(ManifestDataHolder.GetString2(447570), ResolveTargetNode(CalendarTree.CurrentNode), ManifestKeyHolder.GetInt(326096) <> 0)
                        ' Each of two target cells receives the + of the source node's cell and
                        ' the total node's cell, after both have been cleaned and passed through
                        ' NumberConverter.Format. The second write does the same with another pair
                        ' of columns.
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(targetNode.Cells, ManifestKeyHolder.GetInt(326100)), NumberConverter.Format(StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(sourceNode.Cells, ManifestKeyHolder.GetInt(326104)))))) + NumberConverter.Format(StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(totalNode.Cells, ManifestKeyHolder.GetInt(326108)))))))
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(targetNode.Cells, ManifestKeyHolder.GetInt(326112)), NumberConverter.Format(StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(sourceNode.Cells, ManifestKeyHolder.GetInt(326116)))))) + NumberConverter.Format(StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(totalNode.Cells, ManifestKeyHolder.GetInt(326120)))))))

                        ' Both tables held in the target node's cells are emptied first. This way
                        ' the rows added next replace the old ones instead of being added after
                        ' them.
                        keyArgs = New Object(ManifestKeyHolder.GetInt(326124) - 1) {}
                        keyArgs(ManifestKeyHolder.GetInt(326128)) = ManifestKeyHolder.GetInt(326132)
                        DataTableClearer.Clear(RowCollectionProvider.GetRows(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(targetNode), keyArgs, Nothing)))
                        keyArgs = New Object(ManifestKeyHolder.GetInt(326136) - 1) {}
                        keyArgs(ManifestKeyHolder.GetInt(326140)) = ManifestKeyHolder.GetInt(326144)
                        DataTableClearer.Clear(RowCollectionProvider.GetRows(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(targetNode), keyArgs, Nothing)))

                        ' The row uses the target node's key, a converted cell value, the text of
                        ' another cell, and empty strings in two fields. It is added to the first
                        ' of the tables that were just cleared.
                        keyArgs = New Object(ManifestKeyHolder.GetInt(326148) - 1) {}
                        keyArgs(ManifestKeyHolder.GetInt(326152)) = ManifestKeyHolder.GetInt(326156)
                        Dim targetRows As DataRowCollection = RowCollectionProvider.GetRows(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(targetNode), keyArgs, Nothing))
                        rowValues = New Object(ManifestKeyHolder.GetInt(326160) - 1) {}
                        rowValues(ManifestKeyHolder.GetInt(326164)) = ManifestKeyHolder.GetInt(326168)
                        keyArgs = New Object(ManifestKeyHolder.GetInt(326176) - 1) {}
                        keyArgs(ManifestKeyHolder.GetInt(326180)) = ManifestKeyHolder.GetInt(326184)
                        rowValues(ManifestKeyHolder.GetInt(326172)) = NumberConverter.Format(KeyConverter.ToKey(MemberInvoker2.InvokeSheetMember(NodeAccessor.GetCells(targetNode), Nothing, ManifestDataHolder.GetString2(446219), keyArgs, Nothing, Nothing, Nothing)))
                        rowValues(ManifestKeyHolder.GetInt(326188)) = NumberConverter.Format(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(targetNode.Cells, ManifestKeyHolder.GetInt(326192)))))
                        rowValues(ManifestKeyHolder.GetInt(326196)) = ""
                        rowValues(ManifestKeyHolder.GetInt(326200)) = StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(targetNode.Cells, ManifestKeyHolder.GetInt(326204)))))
                        rowValues(ManifestKeyHolder.GetInt(326208)) = ""
                        RowAdder.AddRow(targetRows, rowValues)

                        ' A row with the same content is added to the other table that was cleared
                        ' on the target node.
                        keyArgs = New Object(ManifestKeyHolder.GetInt(326212) - 1) {}
                        keyArgs(ManifestKeyHolder.GetInt(326216)) = ManifestKeyHolder.GetInt(326220)
                        targetRows = RowCollectionProvider.GetRows(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(targetNode), keyArgs, Nothing))
                        rowValues = New Object(ManifestKeyHolder.GetInt(326224) - 1) {}
                        rowValues(ManifestKeyHolder.GetInt(326228)) = ManifestKeyHolder.GetInt(326232)
                        keyArgs = New Object(ManifestKeyHolder.GetInt(326240) - 1) {}
                        keyArgs(ManifestKeyHolder.GetInt(326244)) = ManifestKeyHolder.GetInt(326248)
                        rowValues(ManifestKeyHolder.GetInt(326236)) = NumberConverter.Format(KeyConverter.ToKey(MemberInvoker2.InvokeSheetMember(NodeAccessor.GetCells(targetNode), Nothing, ManifestDataHolder.GetString2(446219), keyArgs, Nothing, Nothing, Nothing)))
                        rowValues(ManifestKeyHolder.GetInt(326252)) = NumberConverter.Format(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(targetNode.Cells, ManifestKeyHolder.GetInt(326256)))))
                        rowValues(ManifestKeyHolder.GetInt(326260)) = ""
                        rowValues(ManifestKeyHolder.GetInt(326264)) = StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(targetNode.Cells, ManifestKeyHolder.GetInt(326268)))))
                        rowValues(ManifestKeyHolder.GetInt(326272)) = ""
                        RowAdder.AddRow(targetRows, rowValues)

                        ' The target node's key is read as a double and added, with an empty
                        ' second field, as one row in PrevDtDel and one row in DtDel. Unlike the
                        ' guard at the top, there is no duplicate check here.
                        rowValues = New Object(ManifestKeyHolder.GetInt(326276) - 1) {}
                        keyArgs = New Object(ManifestKeyHolder.GetInt(326284) - 1) {}
                        keyArgs(ManifestKeyHolder.GetInt(326288)) = ManifestKeyHolder.GetInt(326292)
                        rowValues(ManifestKeyHolder.GetInt(326280)) = DoubleConverter.ToDouble(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(targetNode), keyArgs, Nothing))
                        rowValues(ManifestKeyHolder.GetInt(326296)) = ""
                        RowAdder.AddRow(RowCollectionProvider.GetRows(PrevDtDel), rowValues)

                        rowValues = New Object(ManifestKeyHolder.GetInt(326300) - 1) {}
                        keyArgs = New Object(ManifestKeyHolder.GetInt(326308) - 1) {}
                        keyArgs(ManifestKeyHolder.GetInt(326312)) = ManifestKeyHolder.GetInt(326316)
                        rowValues(ManifestKeyHolder.GetInt(326304)) = DoubleConverter.ToDouble(App.LateIndexReader.InvokeGet(NodeAccessor.GetCells(targetNode), keyArgs, Nothing))
                        rowValues(ManifestKeyHolder.GetInt(326320)) = ""
                        RowAdder.AddRow(RowCollectionProvider.GetRows(DtDel), rowValues)

                        ' The same key, amount and text row is added to Prevdt and then to
                        ' TagTable, in line with the rows added earlier for the current node.
                        rowValues = New Object(ManifestKeyHolder.GetInt(326324) - 1) {}
                        rowValues(ManifestKeyHolder.GetInt(326328)) = ManifestKeyHolder.GetInt(326332)
                        keyArgs = New Object(ManifestKeyHolder.GetInt(326340) - 1) {}
                        keyArgs(ManifestKeyHolder.GetInt(326344)) = ManifestKeyHolder.GetInt(326348)
                        rowValues(ManifestKeyHolder.GetInt(326336)) = NumberConverter.Format(KeyConverter.ToKey(MemberInvoker2.InvokeSheetMember(NodeAccessor.GetCells(targetNode), Nothing, ManifestDataHolder.GetString2(446219), keyArgs, Nothing, Nothing, Nothing)))
                        rowValues(ManifestKeyHolder.GetInt(326352)) = NumberConverter.Format(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(targetNode.Cells, ManifestKeyHolder.GetInt(326356)))))
                        rowValues(ManifestKeyHolder.GetInt(326360)) = ""
                        rowValues(ManifestKeyHolder.GetInt(326364)) = StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(targetNode.Cells, ManifestKeyHolder.GetInt(326368)))))
                        rowValues(ManifestKeyHolder.GetInt(326372)) = ""
                        RowAdder.AddRow(RowCollectionProvider.GetRows(Prevdt), rowValues)

                        rowValues = New Object(ManifestKeyHolder.GetInt(326376) - 1) {}
                        rowValues(ManifestKeyHolder.GetInt(326380)) = ManifestKeyHolder.GetInt(326384)
                        keyArgs = New Object(ManifestKeyHolder.GetInt(326392) - 1) {}
                        keyArgs(ManifestKeyHolder.GetInt(326396)) = ManifestKeyHolder.GetInt(326400)
                        rowValues(ManifestKeyHolder.GetInt(326388)) = NumberConverter.Format(KeyConverter.ToKey(MemberInvoker2.InvokeSheetMember(NodeAccessor.GetCells(targetNode), Nothing, ManifestDataHolder.GetString2(446219), keyArgs, Nothing, Nothing, Nothing)))
                        rowValues(ManifestKeyHolder.GetInt(326404)) = NumberConverter.Format(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(targetNode.Cells, ManifestKeyHolder.GetInt(326408)))))
                        rowValues(ManifestKeyHolder.GetInt(326412)) = ""
                        rowValues(ManifestKeyHolder.GetInt(326416)) = StringConverter2.AsString(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(targetNode.Cells, ManifestKeyHolder.GetInt(326420)))))
                        rowValues(ManifestKeyHolder.GetInt(326424)) = ""
                        RowAdder.AddRow(RowCollectionProvider.GetRows(TagTable), rowValues)
                        ' The method returns after the first note row whose node is found. Later
                        ' note rows are not processed, even if they would also resolve to a node.
                        Return
                    End If
                Next
            End If
        End If
    End Sub
End Class
