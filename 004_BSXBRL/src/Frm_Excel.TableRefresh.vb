' Refreshes a taxonomy tree grid from tables held in the shared export dataset, and handles
' footnote, sheet-protection and export actions on the same form. GetTableRefresh looks up a
' table's stored node path and walks the tree down it. It reloads data, then either writes summed
' values into the matching nodes (UpdateNodeValues) or rebuilds child totals recursively
' (FillChildNodes). Finally it syncs rows and empties the working tables. RefreshAllTables runs
' GetTableRefresh and then ReloadTableData for each listed table. State shared across calls
' includes _fullPathTable, _pendingItems, _sourceTable, dt_SaveData and the year texts set before
' the footnote dialog opens.
Imports System.IO
Imports System.Data.OleDb
Imports AdvancedDataGridView
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet
Imports App
Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works out a report number for the current tree node and opens that report. If one cell of
    ''' the node matches a stored string, the number is read straight from another cell. Otherwise
    ''' it comes from a two-step lookup in a tag table. OpenReport runs only for a nonzero result,
    ''' so when no branch assigns a value, the configured starting value alone decides whether
    ''' anything opens.
    ''' </summary>
    Private Sub ResolveCurrentNode(sender As Object, e As EventArgs)
        Dim intFlg As Integer = ManifestKeyHolder.GetInt(231720)
        If StringContains.Matches(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(231724)))), ManifestDataHolder.GetString2(75870)) Then
            intFlg = IntConverter.ToInteger(NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(ManifestKeyHolder.GetInt(231736)))
        Else

            Dim dtTagSelect As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(20559))
            Dim str As String
            str = ManifestDataHolder.GetString2(28053)
            ' The filter is a stored prefix with the node's key cell appended; the row picked by a
            ' configured index then supplies the two values for the second lookup.
            Dim rows() As DataRow = RowSelector2.Select(dtTagSelect, StringConverter.ToText(StringJoiner2.Join(StringJoiner2.Join(str, NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(ManifestKeyHolder.GetInt(231748))), "")))
            If rows.Length > ManifestKeyHolder.GetInt(231752) Then
                Dim dtKaiSub As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(20559))
                ' The second filter interleaves stored fragments with two cleaned columns of the
                ' matched row and is run against the same table as the first query.
                Dim tejoin() As String = {ManifestDataHolder.GetString2(28257), SessionState.ToStr(SessionState.Clean(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(231768)), ManifestDataHolder.GetString2(351251)))), ManifestDataHolder.GetString2(27805), SessionState.ToStr(SessionState.Clean(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(231780)), ManifestDataHolder.GetString2(28060)))), ManifestDataHolder.GetString2(12688)}
                rows = RowSelector2.Select(dtKaiSub, ArrayJoiner.JoinValues(tejoin))
                If rows.Length > ManifestKeyHolder.GetInt(231788) Then
                    intFlg = CInt(NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(231792)), ManifestDataHolder.GetString2(26016)))))
                End If
            End If
        End If
        If intFlg <> 0 Then
            OpenReport(intFlg)
        End If

    End Sub
    Private Sub OnRefreshClick2(sender As Object, e As EventArgs)
        ExportSelectedDocument()
    End Sub
    Private Sub OnPlaceholderClick(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Opens the footnote dialog for the current node, prefilled with any existing note text. The
    ''' parent cell value and ancestor key are stored in form fields first, so they are already set
    ''' when the dialog appears.
    ''' </summary>
    Private Sub EditFootNote(sender As Object, e As EventArgs) Handles PriorPreviousYearToolStripMenuItem.Click
        Try
            _currentYearText = GetParentCellValue(tgv_Taxonomy.CurrentNode)
            _previousYearText = FindAncestorKey(tgv_Taxonomy.CurrentNode)
            Dim str As String = ""
            Dim dt As DataTable
            dt = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(364744))
            ' The same key-and-period filter is run twice, once to test that a note exists and
            ' once to read its text; with no match, str stays empty and the dialog opens with no
            ' text.
            If RowSelector2.Select(dt, FilterBuilder2.Build(ManifestDataHolder.GetString2(129004), SessionState.ToStr(NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(ManifestKeyHolder.GetInt(231804))), ManifestDataHolder.GetString2(21329), AppSettings.ElapsedSeconds)).Length > ManifestKeyHolder.GetInt(231808) Then
                Dim dtNote As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(364744))
                str = KeyConverter.ToKey(RowFieldReader.GetColumnValue(RowSelector2.Select(dtNote, FilterBuilder2.Build(ManifestDataHolder.GetString2(129004), SessionState.ToStr(NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(ManifestKeyHolder.GetInt(231820))), ManifestDataHolder.GetString2(21329), AppSettings.ElapsedSeconds))(ManifestKeyHolder.GetInt(231824)), ManifestDataHolder.GetString2(42269)))
            End If

            ' A new dialog instance is created on every call and replaces whatever the registry
            ' held before.
            FormRegistry.AddTrailFootNoteForm = New frm_AddTrailFootNote
            FormRegistry.AddTrailFootNoteForm.editflag(ManifestDataHolder.GetString2(378044), str)
            FormRegistry.AddTrailFootNoteForm.SendOption(tgv_Taxonomy.CurrentNode, BoxedValueCopier.Convert(AppSettings.ElapsedSeconds), "")
            Dim ret As DialogResult = DialogRunner.Show(FormRegistry.AddTrailFootNoteForm)
            ' FootNoteChanged is read only after the modal dialog has closed. When it is set, the
            ' node is marked with the modified font and the flag is reset, so the next edit starts
            ' unmarked. ReloadTaxonomy3 runs whether or not anything changed.
            If FootNoteChanged Then
                SetModifiedFont(tgv_Taxonomy.CurrentNode, ManifestKeyHolder.GetInt(231828))
                FootNoteChanged = ManifestKeyHolder.GetInt(231832) <> 0
            End If
            ReloadTaxonomy3()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Formats the cell for each queued key, then replaces the queue with a new list so each key is
    ''' formatted once. The inner Try lets one failing key be skipped without stopping the rest. An
    ''' error outside it jumps past the reset, which leaves the queue as it was.
    ''' </summary>
    Private Sub ProcessPendingItems(sender As Object, e As EventArgs)
        Try
            Dim LI As Integer
            For LI = ManifestKeyHolder.GetInt(231840) To ListCounter.Count(_pendingItems) - ManifestKeyHolder.GetInt(231836) Step ManifestKeyHolder.GetInt(231852)

                Try

                    Dim LS_KNO As String
                    LS_KNO = StringConverter2.AsString(SessionState.Clean(KeyConverter.ToKey(IndexedItemReader.GetItem(_pendingItems, LI))))
                    FormatCell(LS_KNO, ManifestKeyHolder.GetConstant(231844))
                Catch ex As Exception
                End Try
            Next
            _pendingItems = ListFactory.CreateStyle()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sets the ribbon state from a configured flag, then protects the active sheet with the stored
    ''' password and configured permissions, but only when it is not already protected.
    ''' </summary>
    Private Sub ProtectSheet(sender As Object, e As EventArgs)
        RibbonHelper.SetRibbonEnabled(Spreadsheet, ManifestKeyHolder.GetInt(231856) <> 0)
        If Not SheetProtectionChecker.IsProtected(SpreadsheetPartReader.GetActiveWorksheet(Spreadsheet)) Then
            WorksheetProtector.SetSheetSecure(SpreadsheetPartReader.GetActiveWorksheet(Spreadsheet), ManifestDataHolder.GetString2(272207), CType(ManifestKeyHolder.GetInt(231860), WorksheetProtectionPermissions))
        End If
    End Sub

    ''' <summary>
    ''' Has the same shape as ProtectSheet; it differs only in the configured ribbon flag and
    ''' permission set it passes.
    ''' </summary>
    Private Sub UnprotectSheet(sender As Object, e As EventArgs)
        RibbonHelper.SetRibbonEnabled(Spreadsheet, ManifestKeyHolder.GetInt(231864) <> 0)
        If Not SheetProtectionChecker.IsProtected(SpreadsheetPartReader.GetActiveWorksheet(Spreadsheet)) Then
            WorksheetProtector.SetSheetSecure(SpreadsheetPartReader.GetActiveWorksheet(Spreadsheet), ManifestDataHolder.GetString2(272207), CType(ManifestKeyHolder.GetInt(231868), WorksheetProtectionPermissions))
        End If
    End Sub

    ''' <summary>
    ''' One Ctrl key combination is swallowed outright. Another one removes protection from every
    ''' protected sheet, then writes the workbook as xlsx to a fixed file under the application path
    ''' and opens it through the shell. The sheets are not protected again here.
    ''' </summary>
    Private Sub OnKeyDownExport(sender As Object, e As KeyEventArgs)
        If ControlKeyChecker.IsControlPressed(e) And CInt(KeyCodeReader.GetKeyCode(e)) = ManifestKeyHolder.GetInt(231872) Then
            KeyEventFlagSetter.SetSuppressKeyPress(e, ManifestKeyHolder.GetInt(231876) <> 0)
        End If
        If ControlKeyChecker.IsControlPressed(e) And CInt(KeyCodeReader.GetKeyCode(e)) = ManifestKeyHolder.GetInt(231880) Then
            For Each sht As Worksheet In WorkbookSheetsAccessor.GetWorksheets(SpreadsheetDocumentGetter.GetDocument(Spreadsheet))
                If SheetProtectionChecker.IsProtected(sht) Then
                    SheetUnprotector.Unprotect(sht, ManifestDataHolder.GetString2(272207))
                End If
            Next
            If FileChecker.Exists(TextTrimmer.Resolve(FilterBuilder.BuildFilter(AppPaths2.GetPath(), ManifestDataHolder.GetString2(379460)))) Then
                FileDeleter.Delete(FilterBuilder.BuildFilter(AppPaths2.GetPath(), ManifestDataHolder.GetString2(379460)))
            End If

            ' The Using block closes the stream before the file is launched, so the program that
            ' opens it finds the file complete and not locked.
            Using fs As FileStream = FileOpener.Open(FilterBuilder.BuildFilter(AppPaths2.GetPath(), ManifestDataHolder.GetString2(379460)), CType(ManifestKeyHolder.GetInt(231884), FileMode))
                SpreadsheetSaver.SaveDocument(Spreadsheet, fs, DevExpress.Spreadsheet.DocumentFormat.Xlsx)
            End Using
            ProcessStarter.Start(FilterBuilder.BuildFilter(AppPaths2.GetPath(), ManifestDataHolder.GetString2(379460)))
        End If
    End Sub
    ''' <summary>
    ''' Refreshes the tree branch linked to table tbnm. A tag row for the table gives a key, and
    ''' _fullPathTable maps that key to a path of child indexes. Any exception is shown as an error
    ''' message prefixed with a stored text.
    ''' </summary>
    Public Sub GetTableRefresh(ByVal tbnm As String)
        Try
            Dim dtTagList As DataTable
            Dim strkey As String
            dtTagList = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(20559))
            Dim tagRows() As DataRow = RowSelector2.Select(dtTagList, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(27712), SessionState.ToStr(tbnm), ManifestDataHolder.GetString2(379483)))
            If tagRows.Length > ManifestKeyHolder.GetInt(231888) Then
                strkey = StringConverter.ToText(HashLookup.GetValue(_fullPathTable, KeyConverter.ToKey(RowFieldReader.GetColumnValue(tagRows(ManifestKeyHolder.GetInt(231892)), ManifestDataHolder.GetString2(21113)))))
                If strkey IsNot Nothing Then
                    ' The separator array's size and character come from configured values and are
                    ' used to split the stored path into index segments.
                    Dim separators(ManifestKeyHolder.GetInt(231896) - 1) As Char
                    separators(ManifestKeyHolder.GetInt(231900)) = ChrW(ManifestKeyHolder.GetInt(231904))
                    Dim astr As Array = StringSplitter2.SplitText(strkey, separators)
                    Dim tgv2 As TreeGridNode = Nothing
                    Dim tejoin As String

                    ' Each non-empty segment is parsed as a number and used as a child index. The
                    ' first one picks a root node of tgv_Taxonomy. Each later one expands the
                    ' current node, then steps into its child. For segments "2","0","5" in loop
                    ' order, this reaches Nodes(2).Nodes(0).Nodes(5), expanding the first two
                    ' nodes but not the last. A non-numeric segment throws and ends up in the
                    ' error message.
                    For li As Integer = ArrayLengthReader.GetCount(astr) - ManifestKeyHolder.GetInt(231908) To ManifestKeyHolder.GetInt(231920) Step ManifestKeyHolder.GetInt(231916)
                        If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ArrayAccess.GetItem(astr, li))), "", ManifestKeyHolder.GetInt(231912) <> 0) <> 0 Then
                            If tgv2 IsNot Nothing Then
                                tgv2.Expand()
                                tgv2 = tgv2.Nodes(CInt(DoubleConverter.ToDouble(ArrayAccess.GetItem(astr, li))))
                            Else
                                tgv2 = tgv_Taxonomy.Nodes(CInt(DoubleConverter.ToDouble(ArrayAccess.GetItem(astr, li))))
                            End If
                        End If
                    Next

                    tejoin = ""
                    ' Work continues only when the reached node's key cell contains the normalized
                    ' table name; otherwise the method ends without changing anything.
                    If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(NodeAccessor.GetCells(tgv2)(ManifestKeyHolder.GetInt(231932)))), TextNormalizer.Normalize(StringConverter2.AsString(SessionState.ToStr(tbnm)))) Then
                        Dim conTrial As OleDbConnection = Nothing
                        LoadDataTables(conTrial)
                        ' A field of the tag row picks the refresh style. One style writes summed
                        ' values into the matching nodes among the reached node's siblings. The
                        ' other rebuilds totals for the whole sibling subtree and, for one named
                        ' table, also refreshes the branch found by ExpandAndSelectFromPath.
                        If App.StringComparer.CompareString(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(tagRows(ManifestKeyHolder.GetInt(231936)), ManifestDataHolder.GetString2(379576))))), StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(ManifestDataHolder.GetString2(13180)))), ManifestKeyHolder.GetInt(231940) <> 0) = 0 Then
                            UpdateNodeValues(tgv2.Parent, tbnm)
                        Else
                            FillChildNodes(tgv2.Parent)
                            If App.StringComparer.CompareString(TextNormalizer.Normalize(tbnm), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(379591)), ManifestKeyHolder.GetInt(231944) <> 0) = 0 Then
                                ExpandAndSelectFromPath()
                            End If
                        End If
                        ' The reached node's rows are synced. One named table also syncs two more
                        ' nodes found by fixed stored paths.
                        SyncNodeRows(tgv2)
                        If App.StringComparer.CompareString(TextNormalizer.Normalize(tbnm), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(379721)), ManifestKeyHolder.GetInt(231948) <> 0) = 0 Then
                            tejoin = ManifestDataHolder.GetString2(379776)
                            SyncNodeRows(FindNodeByPath(tejoin))
                            tejoin = ManifestDataHolder.GetString2(380460)
                            SyncNodeRows(FindNodeByPath(tejoin))
                        End If
                        ' The working tables are emptied only after syncing, so the next refresh
                        ' starts with no leftover rows.
                        DataTableClearer.Clear(RowCollectionProvider.GetRows(_sourceTable))

                        DataTableClearer.Clear(RowCollectionProvider.GetRows(dt_SaveData))
                    End If
                End If
            End If
        Catch ex As Exception
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(381120), ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub
    ''' <summary>
    ''' Picks one of two stored path keys by AppSettings.ReportKind, walks the tree along that path
    ''' the same way GetTableRefresh does, and then rebuilds totals below the node it reaches.
    ''' </summary>
    Private Sub ExpandAndSelectFromPath()
        Try
            Dim strkey As String = ""
            If App.StringComparer.CompareString(AppSettings.ReportKind, ManifestDataHolder.GetString2(21567), ManifestKeyHolder.GetInt(231952) <> 0) = 0 Then
                strkey = StringConverter.ToText(HashLookup.GetValue(_fullPathTable, SessionState.ToStr(ManifestDataHolder.GetString2(381157))))
            Else
                strkey = StringConverter.ToText(HashLookup.GetValue(_fullPathTable, SessionState.ToStr(ManifestDataHolder.GetString2(381493))))
            End If
            If strkey IsNot Nothing Then
                Dim separators(ManifestKeyHolder.GetInt(231956) - 1) As Char
                separators(ManifestKeyHolder.GetInt(231960)) = ChrW(ManifestKeyHolder.GetInt(231964))
                Dim astr As Array = StringSplitter2.SplitText(strkey, separators)
                Dim tgv2 As TreeGridNode = Nothing

                For li As Integer = ArrayLengthReader.GetCount(astr) - ManifestKeyHolder.GetInt(231968) To ManifestKeyHolder.GetInt(231980) Step ManifestKeyHolder.GetInt(231976)
                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ArrayAccess.GetItem(astr, li))), "", ManifestKeyHolder.GetInt(231972) <> 0) <> 0 Then
                        If tgv2 IsNot Nothing Then
                            tgv2.Expand()
                            tgv2 = tgv2.Nodes(CInt(DoubleConverter.ToDouble(ArrayAccess.GetItem(astr, li))))
                        Else
                            tgv2 = tgv_Taxonomy.Nodes(CInt(DoubleConverter.ToDouble(ArrayAccess.GetItem(astr, li))))
                        End If
                    End If
                Next
                FillChildNodes(tgv2)
            End If
        Catch ex As Exception
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(381811), ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds totals depth-first under parentNode. For each child, three value cells are blanked,
    ''' then refilled from matching export rows for the Original, Current and ElapsedSeconds
    ''' settings. The child's totals are recalculated before recursing into its own children. An
    ''' exception stops the remaining siblings at that level only, and callers further up continue.
    ''' </summary>
    Private Sub FillChildNodes(ByVal parentNode As TreeGridNode)
        Dim tejoin As String
        Try
            tejoin = ""
            For Each om As TreeGridNode In parentNode.Nodes
                ' The filter joins stored fragments with two of the child's cell values; each
                ' period query below appends its setting to this same text.
                tejoin = ArrayJoiner.JoinValues(New String() {ManifestDataHolder.GetString2(12716), SessionState.ToStr(NodeAccessor.GetCells(om)(ManifestKeyHolder.GetInt(232004))), ManifestDataHolder.GetString2(372485), SessionState.ToStr(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(om.Cells, ManifestKeyHolder.GetInt(232016)))), ManifestDataHolder.GetString2(19918)})
                CellWriter.SetValue(CellCollectionAccessor.GetCell(om.Cells, ManifestKeyHolder.GetInt(232024)), "")
                CellWriter.SetValue(CellCollectionAccessor.GetCell(om.Cells, ManifestKeyHolder.GetInt(232028)), "")
                CellWriter.SetValue(CellCollectionAccessor.GetCell(om.Cells, ManifestKeyHolder.GetInt(232032)), "")
                Dim rows() As DataRow
                rows = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), FilterBuilder.BuildFilter(tejoin, AppSettings.Original))

                For Each r As DataRow In rows
                    ' Each matching row's value is added to the cell's running value, so two rows
                    ' of 100 and 250 add 350 to what the cleared cell reads as.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(om.Cells, ManifestKeyHolder.GetInt(232040)), DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(om.Cells, ManifestKeyHolder.GetInt(232044)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(r, ManifestDataHolder.GetString2(21383))))
                Next
                rows = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), FilterBuilder.BuildFilter(tejoin, AppSettings.Current))
                For Each r As DataRow In rows
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(om.Cells, ManifestKeyHolder.GetInt(232056)), DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(om.Cells, ManifestKeyHolder.GetInt(232060)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(r, ManifestDataHolder.GetString2(21383))))
                Next
                rows = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)), FilterBuilder.BuildFilter(tejoin, AppSettings.ElapsedSeconds))
                For Each r As DataRow In rows
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(om.Cells, ManifestKeyHolder.GetInt(232072)), DoubleConverter.ToDouble(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(om.Cells, ManifestKeyHolder.GetInt(232076)))) + DoubleConverter.ToDouble(RowFieldReader.GetColumnValue(r, ManifestDataHolder.GetString2(21383))))
                Next
                ' When GetTaxonomyValue finds something for the node's cell, that cell's text is
                ' passed to RecalculateTaxonomyTotals; otherwise the same cell is converted
                ' through ValueTextConverter instead.
                If App.StringComparer.CompareString(GetTaxonomyValue(StringConverter.ToText(NodeAccessor.GetCells(om)(ManifestKeyHolder.GetInt(232092)))), "", ManifestKeyHolder.GetInt(232096) <> 0) <> 0 Then
                    RecalculateTaxonomyTotals(StringConverter.ToText(NodeAccessor.GetCells(om)(ManifestKeyHolder.GetInt(232108))))
                Else
                    RecalculateTaxonomyTotals(ValueTextConverter.ToText(NodeAccessor.GetCells(om)(ManifestKeyHolder.GetInt(232120))))
                End If

                FillChildNodes(om)
            Next
        Catch ex As Exception
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(381856), ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes every table named in a list table: each name first refreshes its tree branch, then
    ''' reloads the list table from the server. dtList holds the row references taken before the
    ''' loop, so replacing the list table inside the loop does not change which names are visited.
    ''' </summary>
    Private Sub RefreshAllTables()
        Try
            Dim dtList() As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(381899)), ManifestDataHolder.GetString2(381924))
            If dtList.Count() > ManifestKeyHolder.GetInt(232124) Then
                For Each row As DataRow In dtList
                    GetTableRefresh(SessionState.Clean(SessionState.ToStr(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(81672))))))
                    ReloadTableData(SessionState.Clean(SessionState.ToStr(KeyConverter.ToKey(RowFieldReader.GetColumnValue(row, ManifestDataHolder.GetString2(81672))))))
                Next
            End If
        Catch ex As Exception
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(381967), ExceptionFormatter.FormatMessage(ex)))
        End Try

    End Sub

    ''' <summary>
    ''' Runs a server command for tableName, doubling single quotes so a name like O'Neil stays
    ''' inside the SQL string literal. Only when the reported count passes a configured threshold is
    ''' the list table fetched again and swapped into the export dataset.
    ''' </summary>
    Private Sub ReloadTableData(ByVal tableName As String)
        Try
            If AppSettings.ExportData IsNot Nothing Then
                If IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(382008), Replace(SessionState.ToStr(tableName), "'", "''"), ManifestDataHolder.GetString2(12688)), AppSettings.ConnectionStatus, Nothing)) > ManifestKeyHolder.GetInt(232136) Then
                    Dim dtFromHand As DataTable = _remoteServer.GetDataTableNew1(AppSettings.Connection, ManifestDataHolder.GetString2(382093), AppSettings.ConnectionStatus)
                    DataTableNameSetter.SetTableName(dtFromHand, ManifestDataHolder.GetString2(381899))
                    ' The old table is removed before the new one is added, so the dataset keeps a
                    ' single table under that name.
                    If TableExistenceChecker.Contains(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(381899)) Then
                        DataTableRemover.Remove(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(381899))
                        TableCleaner.Commit(AppSettings.ExportData)
                    End If
                    TableAdder.Add(DataSetAccessor.GetTables(AppSettings.ExportData), dtFromHand)
                End If
            End If
        Catch ex As Exception
            SessionState.ShowError(ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Searches the children of parentNode depth-first for nodes whose key part matches tableName
    ''' once both sides are normalized and stored fragments are removed. A match has three value
    ''' cells cleared and refilled with sums from the export data, one per period setting. Exit For
    ''' then ends that level's loop without recursing into the match, while calling levels still go
    ''' on to their next siblings.
    ''' </summary>
    Private Sub UpdateNodeValues(ByVal parentNode As TreeGridNode, ByVal tableName As String)
        Dim tejoin As String
        Try
            tejoin = ""
            For Each om As TreeGridNode In parentNode.Nodes
                tejoin = ""

                Dim nodeKey As String = KeyConverter.ToKey(NodeAccessor.GetCells(om)(ManifestKeyHolder.GetInt(232148)))
                Dim sxs As String() = StringSplitter.Split(nodeKey, New String() {ManifestDataHolder.GetString2(12799)}, CType(ManifestKeyHolder.GetInt(232160), StringSplitOptions))
                If sxs.Length > ManifestKeyHolder.GetInt(232164) Then
                    If App.StringComparer.CompareString(StringReplacer.Replace(TextNormalizer.Normalize(TextConverter.Normalize(sxs(ManifestKeyHolder.GetInt(232168)))), ManifestDataHolder.GetString2(4555), ""), StringReplacer.Replace(TextNormalizer.Normalize(StringConverter2.AsString(StringReplacer.Replace(TextConverter.Normalize(tableName), ManifestDataHolder.GetString2(372530), ""))), ManifestDataHolder.GetString2(4555), ""), ManifestKeyHolder.GetInt(232172) <> 0) = 0 Then
                        ' Kibesu is a filter part built from the matched key segment; tejoin then
                        ' combines it with tableName for the sum queries.
                        Dim Kibesu As String = FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(126228), StringConverter2.AsString(TextConverter.Normalize(sxs(ManifestKeyHolder.GetInt(232176)))))

                        CellWriter.SetValue(CellCollectionAccessor.GetCell(om.Cells, ManifestKeyHolder.GetInt(232180)), "")
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(om.Cells, ManifestKeyHolder.GetInt(232184)), "")
                        CellWriter.SetValue(CellCollectionAccessor.GetCell(om.Cells, ManifestKeyHolder.GetInt(232188)), "")

                        tejoin = ArrayJoiner.JoinValues(New String() {ManifestDataHolder.GetString2(372547), SessionState.ToStr(Kibesu), ManifestDataHolder.GetString2(372586), SessionState.ToStr(tableName), ManifestDataHolder.GetString2(19918)})
                        Dim tri As Double = NumberConverter.Format(SessionState.Clean(ColumnSumCalculator.ComputeSum(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(13055)), ManifestDataHolder.GetString2(360625), FilterBuilder.BuildFilter(tejoin, AppSettings.Original))))
                        Dim cri As Double = NumberConverter.Format(SessionState.Clean(ColumnSumCalculator.ComputeSum(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(13055)), ManifestDataHolder.GetString2(360625), FilterBuilder.BuildFilter(tejoin, AppSettings.Current))))
                        Dim fao As Double = NumberConverter.Format(SessionState.Clean(ColumnSumCalculator.ComputeSum(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(13055)), ManifestDataHolder.GetString2(360625), FilterBuilder.BuildFilter(tejoin, AppSettings.ElapsedSeconds))))


                        ' Each sum is written only when it differs from a configured constant, so
                        ' a sum equal to that constant leaves the cleared cell blank instead of
                        ' showing a number.
                        If DoubleConverter.ToDouble(tri) <> ManifestKeyHolder.GetConstant(232216) Then
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(om.Cells, ManifestKeyHolder.GetInt(232224)), DoubleConverter.ToDouble(tri))
                        End If
                        If DoubleConverter.ToDouble(cri) <> ManifestKeyHolder.GetConstant(232228) Then
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(om.Cells, ManifestKeyHolder.GetInt(232236)), DoubleConverter.ToDouble(cri))
                        End If
                        If DoubleConverter.ToDouble(fao) <> ManifestKeyHolder.GetConstant(232240) Then
                            CellWriter.SetValue(CellCollectionAccessor.GetCell(om.Cells, ManifestKeyHolder.GetInt(232248)), DoubleConverter.ToDouble(fao))
                        End If
                        Exit For
                    End If
                End If
                UpdateNodeValues(om, tableName)
            Next
        Catch ex As Exception
            SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(382146), ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

End Class
