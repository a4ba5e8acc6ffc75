' Records tag values for tree-grid nodes in the shared dt_SaveData table, taking each value either
' from a caller-supplied string or from cells on the active sheet of a DevExpress spreadsheet.
' WriteTagNode is the entry point. It appends rows whose address and label fields come from
' BuildCellAddress, BuildOffsetCellAddress and CollectLabels, and whose values come from
' GetCellTag and ReadCellValue, then refreshes parent totals and the taxonomy row. Every
' spreadsheet read works on the sheet that is active at call time, together with the shared
' _cellRefSeed, ColumnOffset and LabelCol fields. InitializeTables must run before any tagging,
' because it creates dt_SaveData, _workTable and dt_taxonomy and resets RowSequence. Option Strict
' Off lets the String-plus-Double sums in WriteTagNode compile as implicit numeric conversions.
Option Strict Off
Imports AdvancedDataGridView
Imports App

Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

#Region "  変数の宣言　"
#End Region

    ''' <summary>
    ''' Handles exactly one source per call, checked in priority order: a non-empty firstTag wins,
    ''' then a non-empty secondTag, then a non-Nothing cell. When all three are empty or Nothing the
    ''' method does nothing. Each tag branch adds one row to dt_SaveData and ends with
    ''' HandleNodeChanged, while the cell branch adds two rows and returns without calling it.
    ''' </summary>
    Private Sub WriteTagNode(ByVal node As TreeGridNode, ByVal cell As Object, Optional ByVal firstTag As String = "", Optional ByVal secondTag As String = "")
        ' In the firstTag path, the row's value column and one node cell both receive firstTag,
        ' and the row gets the date format from AppSettings with empty address and label fields.
        If firstTag <> "" Then
            Dim dr As DataRow = DataRowFactory.NewRow(dt_SaveData)
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(21383), firstTag)
            ' The node cell is set from the value the DataRow has just stored for that column, not
            ' from firstTag directly, so the node shows what the row holds.
            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(261012)), RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(21383)))
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(135666), NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261024)))
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(53881), AppSettings.DefaultDateFormat)
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(219197), "")
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(218258), "")
            ' The row is added before totals and the taxonomy row are refreshed, so anything those
            ' steps read from dt_SaveData already includes the new entry.
            DataRowAdder.AddRow(RowCollectionProvider.GetRows(dt_SaveData), dr)
            ' Only nodes whose normalized key contains the fixed marker string push a recount to
            ' their parent, but the taxonomy row is refreshed in both cases. Which node cell
            ' supplies the refresh key depends on whether LookupTaxonomyField returns a non-empty
            ' result for another node cell.
            If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261036)))), ManifestDataHolder.GetString2(158472)) Then
                UpdateNodeTotals(node.Parent)
                If LookupTaxonomyField(StringConverter.ToText(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261048)))) <> "" Then
                    RefreshTaxonomyRow(ValueTextConverter.ConvertValue(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261064))))
                Else
                    RefreshTaxonomyRow(ValueTextConverter.ConvertValue(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261076))))
                End If
            Else
                If LookupTaxonomyField(StringConverter.ToText(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261088)))) <> "" Then
                    RefreshTaxonomyRow(ValueTextConverter.ConvertValue(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261104))))
                Else
                    RefreshTaxonomyRow(ValueTextConverter.ConvertValue(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261116))))
                End If
            End If

            ' Runs last in this path, after the row is stored and totals are refreshed, so change
            ' handling sees the node in its final state.
            HandleNodeChanged(node)

            Return
        End If

        ' The secondTag path mirrors the firstTag path step for step. The only differences are
        ' that it uses the number format instead of the date format, and it reads different node
        ' column indexes.
        If secondTag <> "" Then
            Dim dr As DataRow = DataRowFactory.NewRow(dt_SaveData)
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(21383), secondTag)
            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(261124)), RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(21383)))
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(135666), NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261136)))
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(53881), AppSettings.DefaultNumberFormat)
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(219197), "")
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(218258), "")
            DataRowAdder.AddRow(RowCollectionProvider.GetRows(dt_SaveData), dr)

            If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261148)))), ManifestDataHolder.GetString2(158472)) Then
                UpdateNodeTotals(node.Parent)

                If LookupTaxonomyField(StringConverter.ToText(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261160)))) <> "" Then
                    RefreshTaxonomyRow(ValueTextConverter.ConvertValue(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261176))))
                Else
                    RefreshTaxonomyRow(ValueTextConverter.ConvertValue(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261188))))
                End If
            Else
                If LookupTaxonomyField(StringConverter.ToText(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261200)))) <> "" Then
                    RefreshTaxonomyRow(ValueTextConverter.ConvertValue(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261216))))
                Else
                    RefreshTaxonomyRow(ValueTextConverter.ConvertValue(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261228))))
                End If
            End If
            HandleNodeChanged(node)

            Return
        End If

        ' In the cell path, two spreadsheet values are read: one from the tagged cell and one
        ' ColumnOffset columns away. Each is stored as its own row with its own address and with
        ' labels taken from the same collected list.
        If cell IsNot Nothing Then

            ' Labels are collected once, from the active cell's row rather than from the cell
            ' argument, so both rows draw on the same label list.
            Dim labels As List(Of String) = CollectLabels()
            Dim dr As DataRow = DataRowFactory.NewRow(dt_SaveData)
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(21383), NumberConverter.Format(GetCellTag(cell)))
            ' Accumulates rather than overwrites: the node cell's current cleaned value is
            ' formatted to text and then combined with the new value using +. Under Option Strict
            ' Off, a String operand beside a Double is converted to Double, so this is numeric
            ' addition; for example, 1200 already in the cell plus a new tag of 300 gives 1500.
            ' The existing text must therefore convert to a number.
            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(261232)), NumberConverter.Format(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(261236))))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(21383))))
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(135666), NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261248)))
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(53881), AppSettings.DefaultDateFormat)
            ' The address comes from the tagged cell itself, and ClearCellRange then reads it back
            ' from the row. For that reason the address column must be set before the call.
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(219197), BuildCellAddress(cell))
            ClearCellRange(StringConverter.ToText(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(219197))), ManifestKeyHolder.GetConstant(261252))
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(218258), ListAccess.ItemAt(labels, ManifestKeyHolder.GetInt(261260)))
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(28060), ListAccess.ItemAt(labels, ManifestKeyHolder.GetInt(261264)))
            DataRowAdder.AddRow(RowCollectionProvider.GetRows(dt_SaveData), dr)

            ' dr is reassigned only after the first row has been added, so the first row stays in
            ' the table as written.
            dr = DataRowFactory.NewRow(dt_SaveData)
            ' The second value comes from the cell in the same row, ColumnOffset columns away,
            ' read through ReadCellValue. ReadCellValue returns an empty string if that read
            ' throws.
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(21383), NumberConverter.Format(ReadCellValue(cell)))
            CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(261268)), NumberConverter.Format(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(261272))))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(21383))))
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(135666), NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261284)))
            ' This row pairs the number format with the offset address, complementing the first
            ' row's date format and direct address.
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(53881), AppSettings.DefaultNumberFormat)
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(219197), BuildOffsetCellAddress(cell))
            ClearCellRange(StringConverter.ToText(RowFieldReader.GetColumnValue(dr, ManifestDataHolder.GetString2(219197))), ManifestKeyHolder.GetConstant(261288))

            ' Label text and label reference again come from the list built once above, at their
            ' own fixed positions.
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(218258), ListAccess.ItemAt(labels, ManifestKeyHolder.GetInt(261296)))
            RowValueWriter.SetRowValue(dr, ManifestDataHolder.GetString2(28060), ListAccess.ItemAt(labels, ManifestKeyHolder.GetInt(261300)))
            DataRowAdder.AddRow(RowCollectionProvider.GetRows(dt_SaveData), dr)

            ' From here the cell path repeats the totals and taxonomy refresh of the tag paths,
            ' using early Return statements instead of If/Else, and it never reaches
            ' HandleNodeChanged.
            If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261312)))), ManifestDataHolder.GetString2(158472)) Then
                UpdateNodeTotals(node.Parent)

                If LookupTaxonomyField(StringConverter.ToText(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261324)))) <> "" Then
                    RefreshTaxonomyRow(ValueTextConverter.ConvertValue(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261340))))
                    Return
                End If

                RefreshTaxonomyRow(ValueTextConverter.ConvertValue(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261352))))
                Return
            End If

            If LookupTaxonomyField(StringConverter.ToText(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261364)))) <> "" Then
                RefreshTaxonomyRow(ValueTextConverter.ConvertValue(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261380))))
                Return
            End If

            RefreshTaxonomyRow(ValueTextConverter.ConvertValue(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(261392))))
        End If

    End Sub
    ''' <summary>
    ''' Builds a text reference to the tagged cell by joining _cellRefSeed with the cell's row
    ''' index, its column index and the active sheet's index. Each index is shifted by a fixed
    ''' constant, and the parts are separated by fixed strings. The sheet index comes from the
    ''' active sheet, not from the cell, so the cell is expected to lie on the active sheet.
    ''' </summary>
    Private Function BuildCellAddress(cell As Object) As String

        Dim rtn As String = ""
        rtn = IndexBoxer.FormatIndex(_cellRefSeed) & ManifestDataHolder.GetString2(59025) & _
                IndexBoxer.FormatIndex(CellRowReader.RowIndexOf(CType(cell, DevExpress.Spreadsheet.Cell)) + ManifestKeyHolder.GetInt(261412)) & ManifestDataHolder.GetString2(4555) & _
                IndexBoxer.FormatIndex(CellColumnReader.ColumnIndexOf(CType(cell, DevExpress.Spreadsheet.Cell)) + ManifestKeyHolder.GetInt(261424)) & ManifestDataHolder.GetString2(285665) & _
                IndexBoxer.FormatIndex(SheetIndexReader.SheetIndexOf(SpreadsheetPartReader.ActiveSheetOf(Spreadsheet)) + ManifestKeyHolder.GetInt(261436))

        Return rtn
    End Function
    ''' <summary>
    ''' Turns the cell's value into tag text. The cleaned value has one fixed substring removed,
    ''' another replaced, and a third removed, and the result is passed through RoundValue and
    ''' DoubleFormatter. There is no Try here, so a failed cast to a DevExpress Cell or a failed
    ''' conversion propagates to WriteTagNode.
    ''' </summary>
    Private Function GetCellTag(cell As Object) As String
        Dim rtn As String = ""
        rtn = DoubleFormatter.FormatValue(RoundValue(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace( _
              SessionState.Clean(CellDisplayTextReader.ValueOf(CType(cell, DevExpress.Spreadsheet.Cell))), ManifestDataHolder.GetString2(4555), ""), ManifestDataHolder.GetString2(80682), ManifestDataHolder.GetString2(6934)), ManifestDataHolder.GetString2(43345), ""), ""))
        Return rtn
    End Function
    ''' <summary>
    ''' Uses the same format as BuildCellAddress, except that the column index is moved by
    ''' ColumnOffset, so the reference points at the cell that ReadCellValue reads. For example,
    ''' column index 3 with ColumnOffset 2 gives 5 before the fixed constant is added.
    ''' </summary>
    Private Function BuildOffsetCellAddress(cell As Object) As String
        Dim rtn As String = ""
        rtn = IndexBoxer.FormatIndex(_cellRefSeed) & ManifestDataHolder.GetString2(59025) & _
                IndexBoxer.FormatIndex(CellRowReader.RowIndexOf(CType(cell, DevExpress.Spreadsheet.Cell)) + ManifestKeyHolder.GetInt(261456)) & ManifestDataHolder.GetString2(4555) & _
                IndexBoxer.FormatIndex(CellColumnReader.ColumnIndexOf(CType(cell, DevExpress.Spreadsheet.Cell)) + ManifestKeyHolder.GetInt(261468) + ColumnOffset) & ManifestDataHolder.GetString2(285665) & _
                IndexBoxer.FormatIndex(SheetIndexReader.SheetIndexOf(SpreadsheetPartReader.ActiveSheetOf(Spreadsheet)) + ManifestKeyHolder.GetInt(261480))
        Return rtn

    End Function
    ''' <summary>
    ''' Reads the value of the cell in the same row, ColumnOffset columns from the given cell, on
    ''' the active sheet. It then applies the same three replacements and rounding as GetCellTag.
    ''' Any exception, such as a column index pushed out of range by ColumnOffset, yields an empty
    ''' string.
    ''' </summary>
    Private Function ReadCellValue(cell As Object) As String
        Try

            Dim rtn As String = ""
            rtn = DoubleFormatter.FormatValue(RoundValue(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace( _
                  StringConverter2.AsString(SessionState.Clean(CellDisplayTextReader.ValueOf(RowColumnCellReader.CellAt(SheetCellsAccessor.CellsOf(SpreadsheetPartReader.ActiveSheetOf(Spreadsheet)), CellRowReader.RowIndexOf(CType(cell, DevExpress.Spreadsheet.Cell)), CInt(DoubleConverter.ToDouble(CellColumnReader.ColumnIndexOf(CType(cell, DevExpress.Spreadsheet.Cell))) + ColumnOffset))))), ManifestDataHolder.GetString2(4555), ""), ManifestDataHolder.GetString2(80682), ManifestDataHolder.GetString2(6934)), ManifestDataHolder.GetString2(43345), ""), ""))
            Return rtn
        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Identical to ReadCellValue in offset, cleaning, rounding and empty-string fallback. The only
    ''' difference is that the cell is read through CellContentReader.DisplayTextOf instead of
    ''' CellDisplayTextReader.ValueOf.
    ''' </summary>
    Private Function ReadCellDisplay(cell As Object) As String
        Try
            Dim rtn As String = ""

            rtn = DoubleFormatter.FormatValue(RoundValue(StringReplacer.Replace(StringReplacer.Replace(StringReplacer.Replace( _
                  StringConverter2.AsString(SessionState.Clean(CellContentReader.DisplayTextOf(RowColumnCellReader.CellAt(SheetCellsAccessor.CellsOf(SpreadsheetPartReader.ActiveSheetOf(Spreadsheet)), CellRowReader.RowIndexOf(CType(cell, DevExpress.Spreadsheet.Cell)), CInt(DoubleConverter.ToDouble(CellColumnReader.ColumnIndexOf(CType(cell, DevExpress.Spreadsheet.Cell))) + ColumnOffset))))), ManifestDataHolder.GetString2(4555), ""), ManifestDataHolder.GetString2(80682), ManifestDataHolder.GetString2(6934)), ManifestDataHolder.GetString2(43345), ""), ""))
            Return rtn
        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Returns the cleaned value in column LabelCol of the given cell's row on the active sheet. It
    ''' applies no replacements or rounding and has no exception handling, so failures reach the
    ''' caller.
    ''' </summary>
    Private Function ReadLabelText(cell As Object) As String
        Dim rtn As String = StringConverter2.AsString(SessionState.Clean(CellDisplayTextReader.ValueOf(RowColumnCellReader.CellAt(SheetCellsAccessor.CellsOf(SpreadsheetPartReader.ActiveSheetOf(Spreadsheet)), CellRowReader.RowIndexOf(CType(cell, DevExpress.Spreadsheet.Cell)), LabelCol))))
        Return rtn
    End Function
    ''' <summary>
    ''' Finds a label for the active cell's row and returns it as a pair: the label text, followed
    ''' by a reference string in the same format as BuildCellAddress. It first tries column LabelCol
    ''' minus a fixed amount, then scans columns from a fixed start up to a bound taken from the
    ''' active cell's column. The first cell whose display text is long enough wins. With no match
    ''' it adds two empty strings; on an exception it adds a fixed message string and an empty
    ''' string.
    ''' </summary>
    Private Function CollectLabels() As List(Of String)
        Dim rtn As List(Of String) = StringListFactory.CreateList()
        Try
            Dim moto As Integer
            ' The length test uses the cleaned display text, but the text stored in the list is
            ' taken through DisplayTextConverter.TextOf without SessionState.Clean.
            If CountChecker.LengthOf(StringConverter2.AsString(SessionState.Clean(CellContentReader.DisplayTextOf(RowColumnCellReader.CellAt(SheetCellsAccessor.CellsOf(SpreadsheetPartReader.ActiveSheetOf(Spreadsheet)), CellRowReader.RowIndexOf(SpreadsheetStateReader.ActiveCellOf(Spreadsheet)), LabelCol - ManifestKeyHolder.GetInt(261484)))))) >= ManifestKeyHolder.GetInt(261488) Then
                StringListAdder.AddItem(rtn, StringConverter2.AsString(DisplayTextConverter.TextOf(CellContentReader.DisplayTextOf(RowColumnCellReader.CellAt(SheetCellsAccessor.CellsOf(SpreadsheetPartReader.ActiveSheetOf(Spreadsheet)), CellRowReader.RowIndexOf(SpreadsheetStateReader.ActiveCellOf(Spreadsheet)), LabelCol - ManifestKeyHolder.GetInt(261492))))))
                ' This reference uses LabelCol unchanged for its column part, whereas the cell
                ' tested above sits at LabelCol minus a fixed amount. The loop branch, by
                ' contrast, adds a constant to its column index.
                StringListAdder.AddItem(rtn, IndexBoxer.FormatIndex(_cellRefSeed) & ManifestDataHolder.GetString2(59025) & _
                IndexBoxer.FormatIndex(CellRowReader.RowIndexOf(SpreadsheetStateReader.ActiveCellOf(Spreadsheet)) + ManifestKeyHolder.GetInt(261512)) & ManifestDataHolder.GetString2(4555) & _
                IndexBoxer.FormatIndex(LabelCol) & ManifestDataHolder.GetString2(285665) & IndexBoxer.FormatIndex(SheetIndexReader.SheetIndexOf(SpreadsheetPartReader.ActiveSheetOf(Spreadsheet)) + ManifestKeyHolder.GetInt(261532)))
                Return rtn
            Else
                ' moto is the last column index the loop may reach, taken from the active cell's
                ' column minus a fixed amount. If moto lies beyond the start in the direction
                ' opposite to the step, the loop body never runs and the two empty strings are
                ' added.
                moto = CellColumnReader.ColumnIndexOf(SpreadsheetStateReader.ActiveCellOf(Spreadsheet)) - ManifestKeyHolder.GetInt(261536)
                ' The loop variable named row holds a column index: it is passed as the column
                ' argument of CellAt, and the row argument is always the active cell's row.
                For row As Integer = ManifestKeyHolder.GetInt(261540) To moto Step ManifestKeyHolder.GetInt(261592)
                    If CountChecker.LengthOf(StringConverter2.AsString(SessionState.Clean(CellContentReader.DisplayTextOf(RowColumnCellReader.CellAt(SheetCellsAccessor.CellsOf(SpreadsheetPartReader.ActiveSheetOf(Spreadsheet)), CellRowReader.RowIndexOf(SpreadsheetStateReader.ActiveCellOf(Spreadsheet)), row))))) >= ManifestKeyHolder.GetInt(261544) Then
                        StringListAdder.AddItem(rtn, StringConverter2.AsString(DisplayTextConverter.TextOf(CellContentReader.DisplayTextOf(RowColumnCellReader.CellAt(SheetCellsAccessor.CellsOf(SpreadsheetPartReader.ActiveSheetOf(Spreadsheet)), CellRowReader.RowIndexOf(SpreadsheetStateReader.ActiveCellOf(Spreadsheet)), row)))))
                        StringListAdder.AddItem(rtn, IndexBoxer.FormatIndex(_cellRefSeed) & ManifestDataHolder.GetString2(59025) & _
                        IndexBoxer.FormatIndex(CellRowReader.RowIndexOf(SpreadsheetStateReader.ActiveCellOf(Spreadsheet)) + ManifestKeyHolder.GetInt(261564)) & ManifestDataHolder.GetString2(4555) & _
                        IndexBoxer.FormatIndex(row + ManifestKeyHolder.GetInt(261576)) & ManifestDataHolder.GetString2(285665) & IndexBoxer.FormatIndex(SheetIndexReader.SheetIndexOf(SpreadsheetPartReader.ActiveSheetOf(Spreadsheet)) + ManifestKeyHolder.GetInt(261588)))
                        ' Returns at the first qualifying column in scan order, so later columns
                        ' are never examined once a label is found.
                        Return rtn
                    End If
                Next
                StringListAdder.AddItem(rtn, "")
                StringListAdder.AddItem(rtn, "")
            End If
        Catch ex As Exception
            ' Any entries added before the exception remain in the list, and this fallback pair is
            ' appended after them.
            StringListAdder.AddItem(rtn, ManifestDataHolder.GetString2(362029))
            StringListAdder.AddItem(rtn, "")

        End Try
        Return rtn
    End Function
    Private Sub OnCellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        ' Forwards every content click on the grid to HandleTaggingCommand with a fixed Boolean,
        ' obtained by comparing a constant with zero. The clicked row and column in e are not
        ' used.
        HandleTaggingCommand(ManifestKeyHolder.GetInt(261596) <> 0)
    End Sub
    ''' <summary>
    ''' Creates the three tables this form works with; it must run before WriteTagNode adds rows to
    ''' dt_SaveData. Calling it again replaces all three tables, discarding their rows, and resets
    ''' RowSequence.
    ''' </summary>
    Private Sub InitializeTables()

        ' dt_SaveData gets six columns, four of one resolved type and two of another. The value
        ' column that WriteTagNode fills is one of those two.
        dt_SaveData = DataTableFactory.CreateTable()
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(dt_SaveData), ManifestDataHolder.GetString2(218258), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(dt_SaveData), ManifestDataHolder.GetString2(135666), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(dt_SaveData), ManifestDataHolder.GetString2(219197), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(dt_SaveData), ManifestDataHolder.GetString2(28060), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(dt_SaveData), ManifestDataHolder.GetString2(21383), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(76066)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(dt_SaveData), ManifestDataHolder.GetString2(45848), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(76066)))
        ' Accepting changes on the freshly built, empty table leaves nothing pending, so rows
        ' added later are the only ones in the Added state.
        TableChangesAccepter.AcceptChanges(dt_SaveData)

        ' The work table has the same columns as dt_SaveData except the tag value column, and
        ' unlike the other two it is not passed to TableChangesAccepter.AcceptChanges.
        _workTable = DataTableFactory.CreateTable()
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(_workTable), ManifestDataHolder.GetString2(218258), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(_workTable), ManifestDataHolder.GetString2(135666), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(_workTable), ManifestDataHolder.GetString2(219197), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(_workTable), ManifestDataHolder.GetString2(28060), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(_workTable), ManifestDataHolder.GetString2(45848), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(76066)))
        ' RowSequence is reset together with the work table, so any count kept in it restarts
        ' whenever the tables are rebuilt.
        RowSequence = ManifestKeyHolder.GetInt(261600)

        ' dt_taxonomy has thirteen columns. It shares four column names with dt_SaveData: the
        ' value column, the column copied from a node cell, the address column and one label
        ' column. The same key strings therefore address those columns in both tables.
        dt_taxonomy = DataTableFactory.CreateTable()
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(dt_taxonomy), ManifestDataHolder.GetString2(26016), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(76066)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(dt_taxonomy), ManifestDataHolder.GetString2(219181), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(76066)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(dt_taxonomy), ManifestDataHolder.GetString2(128536), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(76066)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(dt_taxonomy), ManifestDataHolder.GetString2(219188), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(76066)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(dt_taxonomy), ManifestDataHolder.GetString2(135666), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(dt_taxonomy), ManifestDataHolder.GetString2(219197), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(dt_taxonomy), ManifestDataHolder.GetString2(28060), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(dt_taxonomy), ManifestDataHolder.GetString2(21113), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(dt_taxonomy), ManifestDataHolder.GetString2(81708), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(dt_taxonomy), ManifestDataHolder.GetString2(81691), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(dt_taxonomy), ManifestDataHolder.GetString2(36402), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(dt_taxonomy), ManifestDataHolder.GetString2(21383), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(76066)))
        ColumnFactory.AddColumn(SchemaReader.ColumnsOf(dt_taxonomy), ManifestDataHolder.GetString2(27604), TypeResolver2.ResolveType(ManifestDataHolder.GetString2(12530)))
        ' As with dt_SaveData, accepting changes on the empty table makes later additions the only
        ' pending changes.
        TableChangesAccepter.AcceptChanges(dt_taxonomy)
    End Sub
End Class
