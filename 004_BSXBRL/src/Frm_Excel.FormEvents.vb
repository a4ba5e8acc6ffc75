' Links a taxonomy tree grid (tgv_Taxonomy) to cells of a DevExpress spreadsheet through tables
' held in AppSettings.ExportData. Moving from tree to sheet goes through ProcessSelectedColumns,
' which reads cell references from a link table and passes each one to ReorderColumns to activate,
' highlight and scroll to that cell. Moving from sheet to tree goes through SelectNodeFromSheet,
' ExpandNodeDetails and LocateNode, which turn a row's key into a path through _fullPathTable and
' pass it to SelectNodeByPath. Shared state includes _pendingItems, _pendingNodes,
' _currentSheetLabel, _reportTitle, the mouse fields, and AppSettings values that HandleKeyDown
' reads back after a dialog closes. Many of these methods catch and discard exceptions, so a
' failed lookup often ends the action without any message.
Imports System.Threading
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraSpreadsheet.Commands
Imports AdvancedDataGridView

Partial Public Class Frm_Excel
	Inherits Form

	''' <summary>
	''' Looks up one of the node's cells in a single export table under three different columns,
	''' then selects the matching path with SelectNodeByPath and expands whatever node is current
	''' afterwards. The matches have a fixed priority: the first column beats the second and the
	''' second beats the third. Only when none of them match does FindNodeCodes walk up the
	''' ancestors. All three queries run before any of them is tested. The Catch discards every
	''' failure, including an unknown key or having no current node.
	''' </summary>
	Private Sub ExpandNodeDetails(node As TreeGridNode)
		Try
			' The table and the node's cells are fetched again for each of the three queries,
			' which differ only in the column compared and the cell index looked up.
			Dim elementTable As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12650))
			Dim elementColumn As String = AppHelpers.ManifestDataHolder.GetString2(219394)
			Dim elementCells As Object = AppHelpers.NodeAccessor.GetCells(node)
			' The index array for LateIndexReader.InvokeGet, which reads one cell from the node's
			' late-bound Cells collection; both its size and the cell index come from EnumLookup.
			Dim elementArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(217068) - 1) {}
			elementArgs(AppHelpers.EnumLookup.GetInt(217072)) = AppHelpers.EnumLookup.GetInt(217076)
			' The cell value is converted to text and placed between the column name and a closing
			' fragment to form the Select filter.
			Dim elementRows As DataRow() = AppHelpers.RowSelector2.Select(elementTable, AppHelpers.FilterBuilder3.BuildFilter(elementColumn, AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(elementCells, elementArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(12688)))
			Dim scheduleTable As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12650))
			Dim scheduleColumn As String = AppHelpers.ManifestDataHolder.GetString2(364979)
			Dim scheduleCells As Object = AppHelpers.NodeAccessor.GetCells(node)
			Dim scheduleArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(217080) - 1) {}
			scheduleArgs(AppHelpers.EnumLookup.GetInt(217084)) = AppHelpers.EnumLookup.GetInt(217088)
			Dim scheduleRows As DataRow() = AppHelpers.RowSelector2.Select(scheduleTable, AppHelpers.FilterBuilder3.BuildFilter(scheduleColumn, AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(scheduleCells, scheduleArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(12688)))
			Dim sheetTable As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12650))
			Dim sheetColumn As String = AppHelpers.ManifestDataHolder.GetString2(365004)
			Dim sheetCells As Object = AppHelpers.NodeAccessor.GetCells(node)
			Dim sheetArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(217092) - 1) {}
			sheetArgs(AppHelpers.EnumLookup.GetInt(217096)) = AppHelpers.EnumLookup.GetInt(217100)
			Dim sheetRows As DataRow() = AppHelpers.RowSelector2.Select(sheetTable, AppHelpers.FilterBuilder3.BuildFilter(sheetColumn, AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(sheetCells, sheetArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(12688)))
			' Element match: the key comes from a field of the matched row at a looked-up index.
			' Two special cases can then override it, based on the node's cell text and
			' AppSettings.ReportKind.
			If elementRows.Length > AppHelpers.EnumLookup.GetInt(217104) Then
				' The field passes through Clean before being used as a key, so it must match the
				' form in which the keys of _fullPathTable were stored.
				Dim key As String = AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(elementRows(AppHelpers.EnumLookup.GetInt(217108)), AppHelpers.ManifestDataHolder.GetString2(12887))))
				Dim nodeCells As Object = AppHelpers.NodeAccessor.GetCells(node)
				Dim nodeArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(217112) - 1) {}
				nodeArgs(AppHelpers.EnumLookup.GetInt(217116)) = AppHelpers.EnumLookup.GetInt(217120)
				' Both comparisons are evaluated because And does not short-circuit, and the
				' branch is taken only when each CompareString result equals its looked-up value.
				If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(nodeCells, nodeArgs, Nothing)))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(365033))), AppHelpers.EnumLookup.GetInt(217124) <> 0) = AppHelpers.EnumLookup.GetInt(217128) And AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ReportKind, AppHelpers.ManifestDataHolder.GetString2(75928), AppHelpers.EnumLookup.GetInt(217132) <> 0) = AppHelpers.EnumLookup.GetInt(217136) Then
					' Replaces the row's key with a fixed key, so this node jumps to one fixed
					' path instead of the path its row names.
					key = AppHelpers.ManifestDataHolder.GetString2(365289)
					SelectNodeByPath(AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(_fullPathTable, key)), "", AppHelpers.EnumLookup.GetInt(217140) <> 0, AppHelpers.EnumLookup.GetInt(217144) <> 0)
				Else
					Dim labelCells As Object = AppHelpers.NodeAccessor.GetCells(node)
					Dim labelArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(217148) - 1) {}
					labelArgs(AppHelpers.EnumLookup.GetInt(217152)) = AppHelpers.EnumLookup.GetInt(217156)
					' Second special case, with the same shape as the first but a different fixed
					' text and a different fixed target key.
					If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(labelCells, labelArgs, Nothing)))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(366035))), AppHelpers.EnumLookup.GetInt(217160) <> 0) = AppHelpers.EnumLookup.GetInt(217164) And AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ReportKind, AppHelpers.ManifestDataHolder.GetString2(75928), AppHelpers.EnumLookup.GetInt(217168) <> 0) = AppHelpers.EnumLookup.GetInt(217172) Then
						key = AppHelpers.ManifestDataHolder.GetString2(366285)
						SelectNodeByPath(AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(_fullPathTable, key)), "", AppHelpers.EnumLookup.GetInt(217176) <> 0, AppHelpers.EnumLookup.GetInt(217180) <> 0)
					Else
						' Default case: navigate to the path recorded in _fullPathTable for the
						' key read from the element row.
						SelectNodeByPath(AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(_fullPathTable, key)), "", AppHelpers.EnumLookup.GetInt(217184) <> 0, AppHelpers.EnumLookup.GetInt(217188) <> 0)
					End If
				End If
				' Expands whichever node is current once SelectNodeByPath returns; if no node is
				' current, the exception is absorbed by the Catch below.
				tgv_Taxonomy.CurrentNode.Expand()
			ElseIf scheduleRows.Length > AppHelpers.EnumLookup.GetInt(217192) Then
				' Schedule match: the key is taken from a different field of the matched row than
				' in the element case.
				Dim scheduleKey As String = AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(scheduleRows(AppHelpers.EnumLookup.GetInt(217196)), AppHelpers.ManifestDataHolder.GetString2(12743))))
				SelectNodeByPath(AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(_fullPathTable, scheduleKey)), "", AppHelpers.EnumLookup.GetInt(217200) <> 0, AppHelpers.EnumLookup.GetInt(217204) <> 0)
				tgv_Taxonomy.CurrentNode.Expand()
			ElseIf sheetRows.Length > AppHelpers.EnumLookup.GetInt(217208) Then
				' Sheet match: the key is taken from yet another field of the matched row.
				Dim sheetKey As String = AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(sheetRows(AppHelpers.EnumLookup.GetInt(217212)), AppHelpers.ManifestDataHolder.GetString2(12691))))
				SelectNodeByPath(AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(_fullPathTable, sheetKey)), "", AppHelpers.EnumLookup.GetInt(217216) <> 0, AppHelpers.EnumLookup.GetInt(217220) <> 0)
				tgv_Taxonomy.CurrentNode.Expand()
			ElseIf FindNodeCodes(node) Then
				Dim labelKey As String = _currentSheetLabel
				SelectNodeByPath(AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(_fullPathTable, labelKey)), "", AppHelpers.EnumLookup.GetInt(217224) <> 0, AppHelpers.EnumLookup.GetInt(217228) <> 0)
				tgv_Taxonomy.CurrentNode.Expand()
			End If
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Walks from node up through Parent until one of the node's cells matches the schedule column.
	''' It then stores a field of the match in _currentSheetLabel, and, when the match count equals
	''' a looked-up value, stores a field of another matched row in _reportTitle. Both fields are
	''' reset first, so an early exit leaves them empty. At each step a cell is compared with the
	''' same cell of a top-level node, and a difference ends the walk early. There is no Try here,
	''' so exceptions reach the caller, whose Catch discards them.
	''' </summary>
	Private Function FindNodeCodes(node As TreeGridNode) As Boolean
		_currentSheetLabel = ""
		_reportTitle = ""
		Dim current As TreeGridNode = node
		' Declared outside the loop so the matched rows are still in scope after Exit Do.
		Dim rows As DataRow()
		Do
			Dim cells As Object = AppHelpers.NodeAccessor.GetCells(current)
			Dim args As Object() = New Object(AppHelpers.EnumLookup.GetInt(217232) - 1) {}
			args(AppHelpers.EnumLookup.GetInt(217236)) = AppHelpers.EnumLookup.GetInt(217240)
			Dim value As Object = AppHelpers.LateIndexReader.InvokeGet(cells, args, Nothing)
			' The reference value comes from a top-level node of tgv_Taxonomy and is re-read on
			' every pass.
			Dim rootCells As Object = AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.Nodes(AppHelpers.EnumLookup.GetInt(217244)))
			Dim rootArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(217248) - 1) {}
			rootArgs(AppHelpers.EnumLookup.GetInt(217252)) = AppHelpers.EnumLookup.GetInt(217256)
			' A node whose cell differs from the top-level node's ends the walk here with a
			' looked-up result, and the label stays empty.
			If Not AppHelpers.RangeEquality.AreEqual(value, AppHelpers.LateIndexReader.InvokeGet(rootCells, rootArgs, Nothing), AppHelpers.EnumLookup.GetInt(217260) <> 0) Then
				_currentSheetLabel = ""
				Return AppHelpers.EnumLookup.GetInt(217292) <> 0
			End If
			Dim scheduleTable As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12650))
			Dim scheduleColumn As String = AppHelpers.ManifestDataHolder.GetString2(364979)
			Dim nodeCells As Object = AppHelpers.NodeAccessor.GetCells(current)
			Dim nodeArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(217264) - 1) {}
			nodeArgs(AppHelpers.EnumLookup.GetInt(217268)) = AppHelpers.EnumLookup.GetInt(217272)
			rows = AppHelpers.RowSelector2.Select(scheduleTable, AppHelpers.FilterBuilder3.BuildFilter(scheduleColumn, AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(nodeCells, nodeArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(12688)))
			' Stops at the first node, counting upward from the starting node, that has at least
			' one schedule match.
			If rows.Length <> 0 Then
				Exit Do
			End If
			' Moves one level up; the loop can end only through Exit Do, the early Return or an
			' exception.
			current = current.Parent
		Loop
		' The label comes from one field of the matched row at a looked-up index.
		_currentSheetLabel = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(rows(AppHelpers.EnumLookup.GetInt(217276)), AppHelpers.ManifestDataHolder.GetString2(12743)))
		' _reportTitle is set only when the number of matched rows equals a looked-up count;
		' otherwise it stays empty from the reset above.
		If rows.Length = AppHelpers.EnumLookup.GetInt(217280) Then
			_reportTitle = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(rows(AppHelpers.EnumLookup.GetInt(217284)), AppHelpers.ManifestDataHolder.GetString2(12743)))
		End If
		' Success result, a looked-up flag separate from the one returned on the early exit.
		Return AppHelpers.EnumLookup.GetInt(217288) <> 0
	End Function

	''' <summary>
	''' Navigates to the cell named by cellRef and highlights it. GetStartPosition, GetEndPosition
	''' and GetSpanLength split the reference into a sheet index, a row and a column. The loop then
	''' switches sheets until the active index equals the sheet index. Finally the cell is selected,
	''' filled with the highlight colour, made active and scrolled into view. ProcessSelectedColumns
	''' calls this once per linked cell, so several cells can stay highlighted at the same time. A
	''' failure at any step ends the method silently.
	''' </summary>
	Private Sub ReorderColumns(cellRef As String)
		Try
			Dim sheetIndex As Integer = GetStartPosition(cellRef)
			Dim rowIndex As Integer = GetEndPosition(cellRef)
			Dim columnIndex As Integer = GetSpanLength(cellRef)
			Try
				Do
					' Each pass calls SwitchSheet with the sheet at sheetIndex and its neighbour
					' one step up or down, found by the text form of the index. The loop repeats
					' until the active index equals sheetIndex, so it depends on SwitchSheet
					' changing that index.
					If sheetIndex > AppHelpers.SheetIndexReader.GetActiveIndex(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet)) Then
						AppHelpers.SheetSwitcher.SwitchSheet(AppHelpers.WorksheetLookup.GetSheet(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet), AppHelpers.IndexFormatter.ToText(sheetIndex)), AppHelpers.WorksheetLookup.GetSheet(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet), AppHelpers.IndexFormatter.ToText(sheetIndex + AppHelpers.EnumLookup.GetInt(217296))))
					Else
						' Reached only when sheetIndex is not above the active index, so this test
						' is true exactly when the two are equal, which ends the loop.
						If sheetIndex >= AppHelpers.SheetIndexReader.GetActiveIndex(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet)) Then
							Exit Do
						End If
						AppHelpers.SheetSwitcher.SwitchSheet(AppHelpers.WorksheetLookup.GetSheet(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet), AppHelpers.IndexFormatter.ToText(sheetIndex)), AppHelpers.WorksheetLookup.GetSheet(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet), AppHelpers.IndexFormatter.ToText(sheetIndex - AppHelpers.EnumLookup.GetInt(217300))))
					End If
				Loop
			Catch ex As Exception
			End Try
			' The selection, the fill and the activation each resolve the cell through the
			' document's worksheet collection at sheetIndex.
			AppHelpers.SpreadsheetCellHelper.SelectCell(AppHelpers.RowColumnCellReader.GetCell(AppHelpers.SheetCellsAccessor.GetCells(AppHelpers.IndexedSheetReader.GetItem(AppHelpers.WorkbookSheetsAccessor.GetWorksheets(AppHelpers.SpreadsheetDocumentGetter.GetDocument(Spreadsheet)), sheetIndex)), rowIndex, columnIndex))
			' The fill is applied to the cell itself and is not undone in this method, so earlier
			' highlights remain.
			AppHelpers.CellFillSetter.SetFillColor(AppHelpers.RowColumnCellReader.GetCell(AppHelpers.SheetCellsAccessor.GetCells(AppHelpers.IndexedSheetReader.GetItem(AppHelpers.WorkbookSheetsAccessor.GetWorksheets(AppHelpers.SpreadsheetDocumentGetter.GetDocument(Spreadsheet)), sheetIndex)), rowIndex, columnIndex), AppHelpers.ColorCodeProvider.GetHighlightColor())
			AppHelpers.ActiveSheetSetter.SetActiveWorksheet(AppHelpers.WorkbookSheetsAccessor.GetWorksheets(AppHelpers.SpreadsheetDocumentGetter.GetDocument(Spreadsheet)), AppHelpers.IndexedSheetReader.GetItem(AppHelpers.WorkbookSheetsAccessor.GetWorksheets(AppHelpers.SpreadsheetDocumentGetter.GetDocument(Spreadsheet)), sheetIndex))
			' Unlike the calls above, this cell is resolved through the workbook's cells rather
			' than through the sheet at sheetIndex, and it comes after the activation step.
			AppHelpers.SelectedCellSetter.SetSelectedCell(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet), AppHelpers.RowColumnCellReader.GetCell(AppHelpers.SheetCellsAccessor.GetCells(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet)), rowIndex, columnIndex))
			AppHelpers.SheetRowScroller.ScrollToRow(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet), rowIndex)
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Returns the cleaned raw value of the cell named by cellRef, passed through ParseRoundedValue
	''' with an empty second argument. It uses the same sheet-switching loop as ReorderColumns but
	''' does not select or highlight anything. Any failure returns a fixed fallback string instead,
	''' so callers get an Object that is either the parsed value or that string.
	''' </summary>
	Private Function ReadCellValue(cellRef As String) As Object
		Dim result As Object
		Try
			Dim sheetIndex As Integer = GetStartPosition(cellRef)
			Dim rowIndex As Integer = GetEndPosition(cellRef)
			Dim columnIndex As Integer = GetSpanLength(cellRef)
			' Unlike ReorderColumns, a failure in this loop returns the fallback rather than
			' reading from whichever sheet happens to be active.
			Try
				Do
					If sheetIndex > AppHelpers.SheetIndexReader.GetActiveIndex(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet)) Then
						AppHelpers.SheetSwitcher.SwitchSheet(AppHelpers.WorksheetLookup.GetSheet(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet), AppHelpers.IndexFormatter.ToText(sheetIndex)), AppHelpers.WorksheetLookup.GetSheet(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet), AppHelpers.IndexFormatter.ToText(sheetIndex + AppHelpers.EnumLookup.GetInt(217304))))
					Else
						If sheetIndex >= AppHelpers.SheetIndexReader.GetActiveIndex(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet)) Then
							Exit Do
						End If
						AppHelpers.SheetSwitcher.SwitchSheet(AppHelpers.WorksheetLookup.GetSheet(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet), AppHelpers.IndexFormatter.ToText(sheetIndex)), AppHelpers.WorksheetLookup.GetSheet(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet), AppHelpers.IndexFormatter.ToText(sheetIndex - AppHelpers.EnumLookup.GetInt(217308))))
					End If
				Loop
			Catch ex As Exception
				' A sheet-switching failure returns the fallback at once, without reading any
				' cell.
				result = AppHelpers.ManifestDataHolder.GetString2(367033)
				Return result
			End Try
			' The cell is read from the sheet found by the text form of sheetIndex, not from the
			' active sheet.
			result = ParseRoundedValue(AppHelpers.SessionState.Clean(AppHelpers.CellContentReader.GetValue(AppHelpers.RowColumnCellReader.GetCell(AppHelpers.SheetCellsAccessor.GetCells(AppHelpers.NamedSheetCellsReader.GetCells(AppHelpers.WorksheetLookup.GetSheet(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet), AppHelpers.IndexFormatter.ToText(sheetIndex)))), rowIndex, columnIndex))), "")
		Catch ex As Exception
			result = AppHelpers.ManifestDataHolder.GetString2(367033)
		End Try
		Return result
	End Function

	''' <summary>
	''' Works like ReadCellValue but reads the cell's display text. Before parsing, it deletes two
	''' fixed substrings and replaces a third with another fixed string. Failures return the same
	''' fallback string.
	''' </summary>
	Private Function ReadCellText(cellRef As String) As Object
		Dim result As Object
		Try
			Dim sheetIndex As Integer = GetStartPosition(cellRef)
			Dim rowIndex As Integer = GetEndPosition(cellRef)
			Dim columnIndex As Integer = GetSpanLength(cellRef)
			Try
				Do
					If sheetIndex > AppHelpers.SheetIndexReader.GetActiveIndex(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet)) Then
						AppHelpers.SheetSwitcher.SwitchSheet(AppHelpers.WorksheetLookup.GetSheet(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet), AppHelpers.IndexFormatter.ToText(sheetIndex)), AppHelpers.WorksheetLookup.GetSheet(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet), AppHelpers.IndexFormatter.ToText(sheetIndex + AppHelpers.EnumLookup.GetInt(217312))))
					Else
						If sheetIndex >= AppHelpers.SheetIndexReader.GetActiveIndex(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet)) Then
							Exit Do
						End If
						AppHelpers.SheetSwitcher.SwitchSheet(AppHelpers.WorksheetLookup.GetSheet(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet), AppHelpers.IndexFormatter.ToText(sheetIndex)), AppHelpers.WorksheetLookup.GetSheet(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet), AppHelpers.IndexFormatter.ToText(sheetIndex - AppHelpers.EnumLookup.GetInt(217316))))
					End If
				Loop
			Catch ex As Exception
				result = AppHelpers.ManifestDataHolder.GetString2(367033)
				Return result
			End Try
			' The replacements run in order on the cleaned text: the two deletions first, then the
			' substitution, so their order matters if the strings overlap.
			result = ParseRoundedValue(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.StringReplacer.Replace(AppHelpers.SessionState.Clean(AppHelpers.CellDisplayTextReader.GetDisplayText(AppHelpers.RowColumnCellReader.GetCell(AppHelpers.SheetCellsAccessor.GetCells(AppHelpers.NamedSheetCellsReader.GetCells(AppHelpers.WorksheetLookup.GetSheet(AppHelpers.SpreadsheetPartReader.GetWorkbook(Spreadsheet), AppHelpers.IndexFormatter.ToText(sheetIndex)))), rowIndex, columnIndex))), AppHelpers.ManifestDataHolder.GetString2(4555), ""), AppHelpers.ManifestDataHolder.GetString2(43345), ""), AppHelpers.ManifestDataHolder.GetString2(80682), AppHelpers.ManifestDataHolder.GetString2(6934)), "")
		Catch ex As Exception
			result = AppHelpers.ManifestDataHolder.GetString2(367033)
		End Try
		Return result
	End Function

	''' <summary>
	''' Finds the tree node linked to the spreadsheet's active cell. The reference is built in two
	''' forms: the direct one and altRef, in which a fragment built from _docId is swapped for
	''' another fixed fragment. A combined filter first checks whether either form appears in the
	''' link table. If one does, the direct form is tried first and altRef only when the direct form
	''' has no row at the looked-up index. The code from that row is mapped to a path and selected,
	''' and focus moves to the tree. _pendingItems is replaced by a new list on every call.
	''' </summary>
	Private Sub SelectNodeFromSheet()
		Dim code As String = ""
		_pendingItems = AppHelpers.ListFactory.CreateStyle()
		Try
			' BuildCellReference turns the active cell into the reference text stored in the link
			' table's column.
			Dim cellRef As String = BuildCellReference(AppHelpers.SpreadsheetStateReader.GetActiveCell(Spreadsheet))
			Dim altRef As String = AppHelpers.StringReplacer.Replace(cellRef, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.IndexBoxer.FormatIndex(_docId), AppHelpers.ManifestDataHolder.GetString2(59025)), AppHelpers.ManifestDataHolder.GetString2(363779))
			Dim linkTable As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130))
			' The five parts are joined in order into one filter: a column clause, cellRef, a
			' connecting clause, altRef and a closing fragment.
			Dim filterParts As String() = New String(AppHelpers.EnumLookup.GetInt(217320) - 1) {}
			filterParts(AppHelpers.EnumLookup.GetInt(217324)) = AppHelpers.ManifestDataHolder.GetString2(367068)
			filterParts(AppHelpers.EnumLookup.GetInt(217328)) = AppHelpers.SessionState.ToStr(cellRef)
			filterParts(AppHelpers.EnumLookup.GetInt(217332)) = AppHelpers.ManifestDataHolder.GetString2(367111)
			filterParts(AppHelpers.EnumLookup.GetInt(217336)) = AppHelpers.SessionState.ToStr(altRef)
			filterParts(AppHelpers.EnumLookup.GetInt(217340)) = AppHelpers.ManifestDataHolder.GetString2(12688)
			' This combined query only decides whether to go on; its rows are discarded, and the
			' two forms are queried separately below.
			If AppHelpers.RowSelector2.Select(linkTable, AppHelpers.ArrayJoiner.JoinValues(filterParts)).Length > AppHelpers.EnumLookup.GetInt(217344) Then
				' Queries the direct reference on its own, with the same column used in the
				' combined filter.
				Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(367068), AppHelpers.SessionState.ToStr(cellRef), AppHelpers.ManifestDataHolder.GetString2(12688)))
				Dim rowIndex As Integer = AppHelpers.EnumLookup.GetInt(217348)
				' The looked-up index is checked against the row count, so a missing direct match
				' falls through to the altRef query instead of raising an error.
				If rowIndex < rows.Length Then
					code = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rows(rowIndex), AppHelpers.ManifestDataHolder.GetString2(135666)))))
					SelectNodeByPath(AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(_fullPathTable, code)), "", AppHelpers.EnumLookup.GetInt(217352) <> 0, AppHelpers.EnumLookup.GetInt(217356) <> 0)
				Else
					' Queries altRef on its own and applies the same index guard before reading
					' the code.
					Dim altRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(367068), AppHelpers.SessionState.ToStr(altRef), AppHelpers.ManifestDataHolder.GetString2(12688)))
					Dim altIndex As Integer = AppHelpers.EnumLookup.GetInt(217360)
					If altIndex < altRows.Length Then
						code = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(altRows(altIndex), AppHelpers.ManifestDataHolder.GetString2(135666)))))
						SelectNodeByPath(AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(_fullPathTable, code)), "", AppHelpers.EnumLookup.GetInt(217364) <> 0, AppHelpers.EnumLookup.GetInt(217368) <> 0)
					End If
				End If
				' Focus moves to the tree whenever the combined query matched, even if neither
				' form produced a row at the index.
				AppHelpers.ControlFocuser.FocusControl(tgv_Taxonomy)
			End If
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Follows links in the other direction. The current tree node's cell value is matched against
	''' a column of the link table. Each non-empty cell reference in the matched rows is added to a
	''' new _pendingItems list and passed to ReorderColumns, which highlights it. The last non-empty
	''' reference is normally the one left active and scrolled into view. Focus then moves to the
	''' spreadsheet. There is no Try here, so a lookup failure or the lack of a current node reaches
	''' the caller.
	''' </summary>
	Private Sub ProcessSelectedColumns()
		Dim code As String = ""
		_pendingItems = AppHelpers.ListFactory.CreateStyle()
		Dim linkTable As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130))
		Dim linkColumn As String = AppHelpers.ManifestDataHolder.GetString2(19858)
		Dim nodeCells As Object = AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
		Dim nodeArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(217372) - 1) {}
		nodeArgs(AppHelpers.EnumLookup.GetInt(217376)) = AppHelpers.EnumLookup.GetInt(217380)
		' As in SelectNodeFromSheet, the first query only tests for matches, and an identical
		' second query supplies the rows.
		If AppHelpers.RowSelector2.Select(linkTable, AppHelpers.FilterBuilder3.BuildFilter(linkColumn, AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(nodeCells, nodeArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(217384) Then
			Dim rowTable As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130))
			Dim rowColumn As String = AppHelpers.ManifestDataHolder.GetString2(19858)
			Dim currentCells As Object = AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
			Dim currentArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(217388) - 1) {}
			currentArgs(AppHelpers.EnumLookup.GetInt(217392)) = AppHelpers.EnumLookup.GetInt(217396)
			Dim rows As DataRow() = AppHelpers.RowSelector2.Select(rowTable, AppHelpers.FilterBuilder3.BuildFilter(rowColumn, AppHelpers.SessionState.ToStr(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(currentCells, currentArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(12688)))
			' The start index and step come from EnumLookup, and the loop ends at the last matched
			' row.
			For i As Integer = AppHelpers.EnumLookup.GetInt(217400) To rows.Length - 1 Step AppHelpers.EnumLookup.GetInt(217408)
				code = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rows(i), AppHelpers.ManifestDataHolder.GetString2(219197)))))
				' CompareString is nonzero for any code that differs from the empty string, so
				' empty references are skipped rather than navigated to.
				If AppHelpers.StringComparer.CompareString(code, "", AppHelpers.EnumLookup.GetInt(217404) <> 0) <> 0 Then
					' The reference is recorded before navigation, so it stays in _pendingItems
					' even when ReorderColumns fails silently.
					AppHelpers.ListIndexer.AddItem(_pendingItems, code)
					ReorderColumns(code)
				End If
			Next
			AppHelpers.ControlFocuser.FocusControl(Spreadsheet)
		End If
	End Sub

	''' <summary>
	''' Event handler that walks _pendingNodes from a looked-up start to Count minus a looked-up
	''' offset, calling RefreshNodeState on each node it visits, and then empties the list.
	''' </summary>
	Private Sub ClearSelectedNodes(sender As Object, e As EventArgs)
		' The loop runs only when the count exceeds a looked-up threshold.
		If AppHelpers.ListCounter.Count(_pendingNodes) > AppHelpers.EnumLookup.GetInt(217412) Then
			For i As Integer = AppHelpers.EnumLookup.GetInt(217420) To AppHelpers.ListCounter.Count(_pendingNodes) - AppHelpers.EnumLookup.GetInt(217416) Step AppHelpers.EnumLookup.GetInt(217424)
				RefreshNodeState(AppHelpers.IndexedItemReader.GetItem(_pendingNodes, i))
			Next
		End If
		' Runs whether or not the count test passed, so nodes added before this call are not
		' carried into the next cycle.
		AppHelpers.ListClearer.Clear(_pendingNodes)
	End Sub

	''' <summary>
	''' Sets the node's default cell style colour from ColorProvider. Then, if a check on the node's
	''' cells passes, it sets the node's tag to a looked-up flag. Only the tag step is guarded, so a
	''' failure while applying the colour propagates to the caller.
	''' </summary>
	Private Sub RefreshNodeState(node As TreeGridNode)
		AppHelpers.StyleAppearanceSetter.ApplyColor(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(node), AppHelpers.ColorProvider.GetColor())
		Try
			' The check receives the node's cells and two looked-up flags; a failure here leaves
			' the tag unchanged and is discarded.
			If AppHelpers.ConditionalEqualityChecker.IsEqual(AppHelpers.NodeAccessor.GetCells(node), AppHelpers.EnumLookup.GetInt(217428) <> 0, AppHelpers.EnumLookup.GetInt(217432) <> 0) Then
				AppHelpers.NodeTagSetter.SetTag(node, AppHelpers.EnumLookup.GetInt(217436) <> 0)
			End If
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' When Panel1 is visible, sets its visibility to a looked-up flag. Then records the two values
	''' that CellMouseRowReader and CellMouseColumnReader read from the event in _contextMenuX and
	''' _columnIndex.
	''' </summary>
	Private Sub TreeMouseDown(sender As Object, e As MouseEventArgs) Handles tgv_Taxonomy.MouseDown
		If AppHelpers.ControlStateChecker.IsVisible(Panel1) Then
			AppHelpers.VisibilitySetter.SetVisible(Panel1, AppHelpers.EnumLookup.GetInt(217440) <> 0)
		End If
		' _contextMenuX holds the value from CellMouseRowReader.GetX and _columnIndex the value
		' from CellMouseColumnReader.GetY; later handlers read these fields.
		_contextMenuX = AppHelpers.CellMouseRowReader.GetX(e)
		_columnIndex = AppHelpers.CellMouseColumnReader.GetY(e)
	End Sub

	''' <summary>
	''' Records the same two fields as TreeMouseDown without touching Panel1; it has no Handles
	''' clause, so it runs only for events it is attached to with AddHandler.
	''' </summary>
	Private Sub TrackMousePosition(sender As Object, e As MouseEventArgs)
		_contextMenuX = AppHelpers.CellMouseRowReader.GetX(e)
		_columnIndex = AppHelpers.CellMouseColumnReader.GetY(e)
	End Sub

	''' <summary>
	''' On one key code, calls MergeNodeTotals with SecondaryTree's current node first and
	''' tgv_Taxonomy's current node second.
	''' </summary>
	Private Sub HandleSecondaryKeyDown(sender As Object, e As KeyEventArgs) Handles SecondaryTree.KeyDown
		If AppHelpers.KeyCodeReader.GetKeyCode(e) = AppHelpers.EnumLookup.GetInt(217444) Then
			MergeNodeTotals(SecondaryTree.CurrentNode, tgv_Taxonomy.CurrentNode)
		End If
	End Sub

	''' <summary>
	''' Identical to TrackMousePosition; both write the same two fields, so whichever runs last
	''' decides their values.
	''' </summary>
	Private Sub SaveMousePosition(sender As Object, e As MouseEventArgs)
		_contextMenuX = AppHelpers.CellMouseRowReader.GetX(e)
		_columnIndex = AppHelpers.CellMouseColumnReader.GetY(e)
	End Sub

	''' <summary>
	''' Public entry that moves the tree to a node named by a row of the export data. It acts only
	''' when AppSettings.IsAutoSave is set, AppSettings.DecimalPlaces exceeds a looked-up value and
	''' the tree has more nodes than a looked-up count. It brings the window forward, overwrites
	''' IsAutoSave and resets WebCombo1's index before the lookup. DecimalPlaces serves as the
	''' filter value, and ReportKind chooses which of two tables is searched. Rows at looked-up
	''' indexes supply both the key for _fullPathTable and the second argument to SelectNodeByPath.
	''' </summary>
	Public Sub LocateNode()
		Try
			' And evaluates all three conditions, so Nodes.Count is read even when IsAutoSave is
			' off.
			If AppHelpers.AppSettings.IsAutoSave And AppHelpers.AppSettings.DecimalPlaces > AppHelpers.EnumLookup.GetInt(217448) And tgv_Taxonomy.Nodes.Count > AppHelpers.EnumLookup.GetInt(217452) Then
				Dim rows As DataRow()
				Dim handle As IntPtr = AppHelpers.WindowHandleProvider.GetHandle(Me)
				' Win32 SetForegroundWindow through Interop; it runs before any lookup, so the
				' window comes forward even when no row matches.
				Interop.SetForegroundWindow(AppHelpers.WindowHandleConverter.ToHandle(handle))
				' IsAutoSave is overwritten before the lookup, so a failure further down still
				' leaves the flag changed.
				AppHelpers.AppSettings.IsAutoSave = AppHelpers.EnumLookup.GetInt(217456) <> 0
				AppHelpers.ComboIndexSelector.SetSelectedIndex(WebCombo1, AppHelpers.EnumLookup.GetInt(217460))
				rows = Nothing
				' Two report kinds share one table; any other kind uses the second table, with the
				' same filter column and value.
				If AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ReportKind, AppHelpers.ManifestDataHolder.GetString2(21567), AppHelpers.EnumLookup.GetInt(217464) <> 0) = AppHelpers.EnumLookup.GetInt(217468) Or AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ReportKind, AppHelpers.ManifestDataHolder.GetString2(21578), AppHelpers.EnumLookup.GetInt(217472) <> 0) = AppHelpers.EnumLookup.GetInt(217476) Then
					rows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(20559)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(28053), AppHelpers.IndexBoxer.FormatIndex(AppHelpers.AppSettings.DecimalPlaces)))
				Else
					rows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(367164)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(28053), AppHelpers.IndexBoxer.FormatIndex(AppHelpers.AppSettings.DecimalPlaces)))
				End If
				If rows.Length > AppHelpers.EnumLookup.GetInt(217480) Then
					' The key is read from a row field and converted with KeyConverter before
					' _fullPathTable is consulted.
					Dim path As String = AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(_fullPathTable, AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(rows(AppHelpers.EnumLookup.GetInt(217484)), AppHelpers.ManifestDataHolder.GetString2(21113)))))
					' When the conversion yields Nothing, selection is skipped and the tree stays
					' where it was.
					If path IsNot Nothing Then
						SelectNodeByPath(path, AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(rows(AppHelpers.EnumLookup.GetInt(217488)), AppHelpers.ManifestDataHolder.GetString2(21130))), AppHelpers.EnumLookup.GetInt(217492) <> 0, AppHelpers.EnumLookup.GetInt(217496) <> 0)
					End If
				End If
			End If
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Shuts the form down in three independent steps. First it stops the load thread, then it
	''' saves WebCombo1's text to a file under the application path, and then it disposes the form
	''' and releases memory. The first two steps each have their own Try, so a failure stopping the
	''' thread does not prevent the save, and neither failure prevents disposal.
	''' </summary>
	Private Overloads Sub OnFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
		Try
			_isExpanding = AppHelpers.EnumLookup.GetInt(217500) <> 0
			' The reference is dropped after the abort, so nothing still points at the stopped
			' thread.
			AppHelpers.ThreadAborter.AbortThread(_loadThread)
			_loadThread = Nothing
		Catch ex As Exception
		End Try
		Try
			' The file is created again on each close and holds one line: the combo text at the
			' moment of closing.
			Dim writer As System.IO.StreamWriter = AppHelpers.TextFileCreator.CreateWriter(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetAppPath(), AppHelpers.ManifestDataHolder.GetString2(367195)))
			AppHelpers.TextLineWriter.WriteLine(writer, AppHelpers.ComboSelectedIndexReader.GetText(WebCombo1))
			AppHelpers.WriterCloser.CloseWriter(writer)
		Catch ex As Exception
		End Try
		' The memory release call comes after Dispose, so it runs once the form's resources have
		' been freed.
		Dispose(AppHelpers.EnumLookup.GetInt(217504) <> 0)
		AppHelpers.MemoryReleaser.Release()
	End Sub

	''' <summary>
	''' Adapter with the EventHandler signature so LocateNode can be attached to events; it passes
	''' nothing from the event through.
	''' </summary>
	Private Sub LocateCurrentNode(sender As Object, e As EventArgs)
		LocateNode()
	End Sub

	''' <summary>
	''' Form-level keyboard dispatcher. The first test runs SelectNodeFromSheet for a Ctrl key tied
	''' to the tree's focus state. The second opens Frm_NewSelectNodeNew for the active cell when
	''' the spreadsheet has focus. All other shortcuts sit in the Else of the second test and are
	''' checked in order: two Ctrl+Shift keys that set the visibility of
	''' LinkScheduleToolStripMenuItem and RemoveScheduleToolStripMenuItem, a Ctrl+Shift copy of the
	''' current node's cell, a key checked without modifiers, a Ctrl key for the 2017 selector and a
	''' Ctrl+Shift toggle of chk_AutoTag. The Ctrl-only tests do not check that Shift is up.
	''' </summary>
	Private Sub HandleKeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
		' Focus is converted to 1 or 0 so it can be compared with a looked-up integer; all three
		' terms are evaluated because And does not short-circuit.
		If AppHelpers.ControlKeyChecker.IsControlPressed(e) And AppHelpers.KeyCodeReader.GetKeyCode(e) = AppHelpers.EnumLookup.GetInt(217508) And If(AppHelpers.ControlFocusChecker.HasFocus(tgv_Taxonomy), 1, 0) = AppHelpers.EnumLookup.GetInt(217512) Then
			SelectNodeFromSheet()
			Return
		End If
		' Every shortcut below is checked only when this combination fails, because the rest of
		' the dispatcher sits in its Else.
		If AppHelpers.ControlKeyChecker.IsControlPressed(e) And AppHelpers.KeyCodeReader.GetKeyCode(e) = AppHelpers.EnumLookup.GetInt(217516) And AppHelpers.ControlFocusChecker.HasFocus(Spreadsheet) Then
			Dim selectDialog As New Frm_NewSelectNodeNew()
			' SendOption passes the export data, the cleaned value of the active cell and
			' dt_taxonomy. The dialog is modal, so the code after it runs only once it closes.
			selectDialog.SendOption(AppHelpers.AppSettings.ExportData, AppHelpers.SessionState.Clean(AppHelpers.CellContentReader.GetValue(AppHelpers.SpreadsheetStateReader.GetActiveCell(Spreadsheet))), dt_taxonomy)
			AppHelpers.DialogRunner.ShowDialog(selectDialog)
			' IsAutoSave is read back after the dialog closes. When it is set, it is overwritten,
			' and TemplateName provides both the path key and the second argument to
			' SelectNodeByPath.
			If AppHelpers.AppSettings.IsAutoSave Then
				AppHelpers.AppSettings.IsAutoSave = AppHelpers.EnumLookup.GetInt(217520) <> 0
				Dim path As String = AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(_fullPathTable, AppHelpers.AppSettings.TemplateName))
				Try
					SelectNodeByPath(path, AppHelpers.AppSettings.TemplateName, AppHelpers.EnumLookup.GetInt(217524) <> 0, AppHelpers.EnumLookup.GetInt(217528) <> 0)
				Catch ex As Exception
				End Try
				' TemplateName and OutputFile are cleared even if the selection failed, so the
				' next use of this shortcut starts empty.
				AppHelpers.AppSettings.TemplateName = ""
				AppHelpers.AppSettings.OutputFile = ""
				Return
			End If
		Else
			' The two visibility shortcuts differ only in key code and in the flags they apply to
			' the two menu items.
			If AppHelpers.ControlKeyChecker.IsControlPressed(e) And AppHelpers.ShiftKeyChecker.IsShiftPressed(e) And AppHelpers.KeyCodeReader.GetKeyCode(e) = AppHelpers.EnumLookup.GetInt(217532) Then
				AppHelpers.MenuItemStateSetter.SetItemVisible(LinkScheduleToolStripMenuItem, AppHelpers.EnumLookup.GetInt(217536) <> 0)
				AppHelpers.MenuItemStateSetter.SetItemVisible(RemoveScheduleToolStripMenuItem, AppHelpers.EnumLookup.GetInt(217540) <> 0)
				Return
			End If
			If AppHelpers.ControlKeyChecker.IsControlPressed(e) And AppHelpers.ShiftKeyChecker.IsShiftPressed(e) And AppHelpers.KeyCodeReader.GetKeyCode(e) = AppHelpers.EnumLookup.GetInt(217544) Then
				AppHelpers.MenuItemStateSetter.SetItemVisible(LinkScheduleToolStripMenuItem, AppHelpers.EnumLookup.GetInt(217548) <> 0)
				AppHelpers.MenuItemStateSetter.SetItemVisible(RemoveScheduleToolStripMenuItem, AppHelpers.EnumLookup.GetInt(217552) <> 0)
				Return
			End If
			If AppHelpers.ControlKeyChecker.IsControlPressed(e) And AppHelpers.ShiftKeyChecker.IsShiftPressed(e) And AppHelpers.KeyCodeReader.GetKeyCode(e) = AppHelpers.EnumLookup.GetInt(217556) Then
				Try
					Dim nodeCells As Object = AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
					Dim nodeArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(217560) - 1) {}
					nodeArgs(AppHelpers.EnumLookup.GetInt(217564)) = AppHelpers.EnumLookup.GetInt(217568)
					' Reads the current node's looked-up cell, converts it to key text and copies
					' it; Handled is set only when the copy succeeds, because a failure jumps to
					' the Catch first.
					AppHelpers.TextActionHelper.CopyText(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(nodeCells, nodeArgs, Nothing))))
					AppHelpers.KeyEventFlagSetter.SetHandled(e, AppHelpers.EnumLookup.GetInt(217572) <> 0)
				Catch ex As Exception
				End Try
			Else
				' This key is tested without any modifier check, so it also fires with Ctrl or
				' Shift held down, as long as no earlier branch matched.
				If AppHelpers.KeyCodeReader.GetKeyCode(e) = AppHelpers.EnumLookup.GetInt(217576) Then
					AppHelpers.VisibilitySetter.SetVisible(Panel1, AppHelpers.EnumLookup.GetInt(217580) <> 0)
					AppHelpers.EnabledStateSetter.SetEnabled(tgv_Taxonomy, AppHelpers.EnumLookup.GetInt(217584) <> 0)
					AppHelpers.ControlFocuser.FocusControl(tgv_Taxonomy)
					Return
				End If
				If AppHelpers.ControlKeyChecker.IsControlPressed(e) And AppHelpers.KeyCodeReader.GetKeyCode(e) = AppHelpers.EnumLookup.GetInt(217588) Then
					If AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ReportKind, AppHelpers.ManifestDataHolder.GetString2(21567), AppHelpers.EnumLookup.GetInt(217592) <> 0) = AppHelpers.EnumLookup.GetInt(217596) Or AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ReportKind, AppHelpers.ManifestDataHolder.GetString2(21578), AppHelpers.EnumLookup.GetInt(217600) <> 0) = AppHelpers.EnumLookup.GetInt(217604) Then
						' Keeps one selector instance in FormRegistry: a new form is built when
						' none exists or the stored one is not shown, and otherwise the existing
						' form is focused and brought to the front.
						If AppHelpers.FormRegistry.NewSelectNodeNew2017Form Is Nothing OrElse Not AppHelpers.FormShownChecker.IsShown(AppHelpers.FormRegistry.NewSelectNodeNew2017Form) Then
							AppHelpers.FormRegistry.NewSelectNodeNew2017Form = New Frm_NewSelectNodeNew2017()
							' The selector receives the full dataset from
							' LicenseConfig.ds_AllTables, the current clipboard text, a table
							' picked by index from that dataset and two looked-up option values.
							AppHelpers.FormRegistry.NewSelectNodeNew2017Form.SendOption(AppHelpers.FormRegistry.LicenseConfig.ds_AllTables, AppHelpers.ClipboardReader.GetText(), AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.FormRegistry.LicenseConfig.ds_AllTables), AppHelpers.EnumLookup.GetInt(217608)), AppHelpers.EnumLookup.GetInt(217612) <> 0, AppHelpers.EnumLookup.GetInt(217616))
							' Shown without blocking, unlike the dialog above, so this handler
							' returns while the selector stays open.
							AppHelpers.FormShower.Show(AppHelpers.FormRegistry.NewSelectNodeNew2017Form)
						Else
							AppHelpers.ControlFocuser.FocusControl(AppHelpers.FormRegistry.NewSelectNodeNew2017Form)
							AppHelpers.ControlRefresher2.BringToFront(AppHelpers.FormRegistry.NewSelectNodeNew2017Form)
						End If
					End If
				ElseIf AppHelpers.ControlKeyChecker.IsControlPressed(e) And AppHelpers.ShiftKeyChecker.IsShiftPressed(e) And AppHelpers.KeyCodeReader.GetKeyCode(e) = AppHelpers.EnumLookup.GetInt(217620) Then
					' Toggles chk_AutoTag: when hidden it gets one looked-up visibility flag and
					' the handler returns; when visible it gets the other flag.
					If Not AppHelpers.ControlStateChecker.IsVisible(chk_AutoTag) Then
						AppHelpers.VisibilitySetter.SetVisible(chk_AutoTag, AppHelpers.EnumLookup.GetInt(217624) <> 0)
						Return
					End If
					AppHelpers.VisibilitySetter.SetVisible(chk_AutoTag, AppHelpers.EnumLookup.GetInt(217628) <> 0)
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Parameterless wrapper over LoadAllRows.
	''' </summary>
	Private Sub RefreshView()
		LoadAllRows()
	End Sub

	''' <summary>
	''' Resize handler for Panel2 of SplitContainer3, attached in OnFormLoad. It gives one taxonomy
	''' column the panel width left after subtracting other columns and a fixed margin.
	''' AppSettings.ColumnCount decides whether three or four other columns are subtracted. For
	''' example, a panel 800 wide with other columns 100, 150 and 120 wide leaves 430 before the
	''' margin is taken off. Any exception, such as one from setting an unusable width, is
	''' discarded.
	''' </summary>
	Private Sub ResizeTaxonomyColumns(sender As Object, e As EventArgs)
		Try
			' The first branch subtracts three column widths and the second subtracts four, each
			' followed by its own looked-up margin.
			If AppHelpers.AppSettings.ColumnCount = AppHelpers.EnumLookup.GetInt(217632) Then
				AppHelpers.ColumnWidthSetter.SetWidth(AppHelpers.GridColumnReader.GetColumn(AppHelpers.ColumnsAccessor.GetColumns(tgv_Taxonomy), AppHelpers.EnumLookup.GetInt(217636)), AppHelpers.WidthReader.GetWidth(AppHelpers.Panel2Accessor.GetPanel2(SplitContainer3)) - AppHelpers.ColumnWidthReader.GetColumnWidth(AppHelpers.GridColumnReader.GetColumn(AppHelpers.ColumnsAccessor.GetColumns(tgv_Taxonomy), AppHelpers.EnumLookup.GetInt(217640))) - AppHelpers.ColumnWidthReader.GetColumnWidth(AppHelpers.GridColumnReader.GetColumn(AppHelpers.ColumnsAccessor.GetColumns(tgv_Taxonomy), AppHelpers.EnumLookup.GetInt(217644))) - AppHelpers.ColumnWidthReader.GetColumnWidth(AppHelpers.GridColumnReader.GetColumn(AppHelpers.ColumnsAccessor.GetColumns(tgv_Taxonomy), AppHelpers.EnumLookup.GetInt(217648))) - AppHelpers.EnumLookup.GetInt(217652))
			Else
				AppHelpers.ColumnWidthSetter.SetWidth(AppHelpers.GridColumnReader.GetColumn(AppHelpers.ColumnsAccessor.GetColumns(tgv_Taxonomy), AppHelpers.EnumLookup.GetInt(217656)), AppHelpers.WidthReader.GetWidth(AppHelpers.Panel2Accessor.GetPanel2(SplitContainer3)) - AppHelpers.ColumnWidthReader.GetColumnWidth(AppHelpers.GridColumnReader.GetColumn(AppHelpers.ColumnsAccessor.GetColumns(tgv_Taxonomy), AppHelpers.EnumLookup.GetInt(217660))) - AppHelpers.ColumnWidthReader.GetColumnWidth(AppHelpers.GridColumnReader.GetColumn(AppHelpers.ColumnsAccessor.GetColumns(tgv_Taxonomy), AppHelpers.EnumLookup.GetInt(217664))) - AppHelpers.ColumnWidthReader.GetColumnWidth(AppHelpers.GridColumnReader.GetColumn(AppHelpers.ColumnsAccessor.GetColumns(tgv_Taxonomy), AppHelpers.EnumLookup.GetInt(217668))) - AppHelpers.ColumnWidthReader.GetColumnWidth(AppHelpers.GridColumnReader.GetColumn(AppHelpers.ColumnsAccessor.GetColumns(tgv_Taxonomy), AppHelpers.EnumLookup.GetInt(217672))) - AppHelpers.EnumLookup.GetInt(217676))
			End If
		Catch ex As Exception
		End Try
	End Sub

	''' <summary>
	''' Load sequence: attach the Panel2 resize handler, call SetYearCol, GetData and
	''' InitializeTables, and only then start bkw_FillTree, so that worker starts after those setup
	''' calls return. For the two report kinds it shows Label4 and Panel2. When RefreshInterval also
	''' equals a looked-up value, it sets chk_AutoTag's visibility and checked state. A failure in
	''' the Try is reported through ShowError and skips the remaining steps.
	''' </summary>
	Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles Me.Load
		Try
			' Attached on every load; from then on ResizeTaxonomyColumns runs on each resize of
			' that panel.
			AppHelpers.ResizeHandlerBinder.AddResizeHandler(AppHelpers.Panel2Accessor.GetPanel2(SplitContainer3), New EventHandler(AddressOf ResizeTaxonomyColumns))
			SetYearCol()
			GetData()
			InitializeTables()
			AppHelpers.WorkerRunner.RunWorkerAsync(bkw_FillTree)
			AppHelpers.ControlOptionSetter.SetOption(Spreadsheet, AppHelpers.EnumLookup.GetInt(217680) <> 0)
			If AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ReportKind, AppHelpers.ManifestDataHolder.GetString2(21567), AppHelpers.EnumLookup.GetInt(217684) <> 0) = AppHelpers.EnumLookup.GetInt(217688) Or AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ReportKind, AppHelpers.ManifestDataHolder.GetString2(21578), AppHelpers.EnumLookup.GetInt(217692) <> 0) = AppHelpers.EnumLookup.GetInt(217696) Then
				AppHelpers.VisibilitySetter.SetVisible(Label4, AppHelpers.EnumLookup.GetInt(217700) <> 0)
				AppHelpers.VisibilitySetter.SetVisible(Panel2, AppHelpers.EnumLookup.GetInt(217704) <> 0)
				' The chk_AutoTag settings apply only inside the report-kind branch and only for
				' one RefreshInterval value.
				If AppHelpers.AppSettings.RefreshInterval = AppHelpers.EnumLookup.GetInt(217708) Then
					AppHelpers.VisibilitySetter.SetVisible(chk_AutoTag, AppHelpers.EnumLookup.GetInt(217712) <> 0)
					AppHelpers.CheckBoxStateSetter.SetChecked(chk_AutoTag, AppHelpers.EnumLookup.GetInt(217716) <> 0)
				End If
			End If
		Catch ex As Exception
			' The error text joins a fixed prefix with the formatted exception message.
			AppHelpers.SessionState.ShowError(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(367226), AppHelpers.ExceptionFormatter.FormatMessage(ex)))
		End Try
		' Outside the Try, so this worker starts even when a setup step above failed.
		AppHelpers.WorkerRunner.RunWorkerAsync(BackgroundWorker1)
	End Sub

	''' <summary>
	''' Fetches a dataset from _remoteServer and, if it has rows and the user gives one of two
	''' answers, saves the tree and data. In the connection string, AppSettings.Original between
	''' fixed delimiters is replaced by AppSettings.Current between the same delimiters. CompanyId
	''' and a suffix are then appended before InitialiseConn. GetDataSet receives a query built from
	''' a fixed prefix and Current, together with _sessionDataSet, which is read afterwards for a
	''' named table. The user is asked before the row count is checked, so the prompt appears even
	''' when that table is empty.
	''' </summary>
	Private Sub LoadDataSetFromServer()
		Try
			Dim connection As String = ""
			' _sessionDataSet is cleared first, so a dataset from an earlier call is never the one
			' read below.
			_sessionDataSet = Nothing
			' Because the delimiters are included on both sides, only delimited occurrences of
			' Original are replaced, not bare occurrences of the same text.
			Dim connectionText As String = AppHelpers.StringReplacer.Replace(AppHelpers.AppSettings.ConnectionString, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(80682), AppHelpers.AppSettings.Original, AppHelpers.ManifestDataHolder.GetString2(43345)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(80682), AppHelpers.AppSettings.Current, AppHelpers.ManifestDataHolder.GetString2(43345)))
			_remoteServer.InitialiseConn(connection, AppHelpers.FilterBuilder3.BuildFilter(connectionText, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetAppPath(), AppHelpers.EnumLookup.GetInt(217720))
			' The same table name is given to GetDataSet and used to look up the table below.
			_remoteServer.GetDataSet(connection, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(367275), AppHelpers.AppSettings.Current), AppHelpers.AppSettings.ConnectionStatus, _sessionDataSet, AppHelpers.ManifestDataHolder.GetString2(19943))
			' The buttons and icon come from looked-up values; the answer is kept both for the
			' check below and for SaveNodes.
			Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(367384), AppHelpers.ManifestDataHolder.GetString2(99458), AppHelpers.EnumLookup.GetInt(217724), AppHelpers.EnumLookup.GetInt(217728))
			If AppHelpers.RowCounter.Count(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_sessionDataSet), AppHelpers.ManifestDataHolder.GetString2(19943)))) > AppHelpers.EnumLookup.GetInt(217732) Then
				' Two answer values lead to saving, and the answer itself is passed to SaveNodes
				' along with a top-level node chosen by a looked-up index.
				If answer = AppHelpers.EnumLookup.GetInt(217736) Or answer = AppHelpers.EnumLookup.GetInt(217740) Then
					SaveNodes(tgv_Taxonomy.Nodes(AppHelpers.EnumLookup.GetInt(217744)), answer)
					' SaveData runs after SaveNodes, and the completion message is shown only
					' after both have returned.
					SaveData()
					AppHelpers.MessageService.Show(AppHelpers.ManifestDataHolder.GetString2(367435), AppHelpers.ManifestDataHolder.GetString2(99458))
				End If
			End If
		Catch ex As Exception
			' Any failure, including an empty connection or a missing table, is reported with a
			' fixed prefix and the exception message.
			AppHelpers.SessionState.ShowError(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(367480), AppHelpers.ExceptionFormatter.FormatMessage(ex)))
		End Try
	End Sub

End Class
