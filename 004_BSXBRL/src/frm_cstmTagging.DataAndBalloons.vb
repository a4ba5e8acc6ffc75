' Loads the form's working DataSet and drives the taxonomy tree grid: edited cells save tagging
' values, a left click opens a context menu whose items depend on lookups in ModelDataSet,
' hovering shows balloon tips, and keys run shortcuts. GetData must run first, because every other
' handler filters ModelDataSet tables with DataTable.Select, using the node's cells and the
' selected cmb_Name item as filter values. GetNoteKind and ExpandWithNote apply the same ordered
' checks to one table, so the menu's go-to items agree with what the Right arrow key does.
' FindNoteAncestor hands its result to ExpandWithNote through the _currentNodeName field.
' ShiftSpreadsheetRange switches the embedded spreadsheet to a referenced sheet and highlights one
' cell there.
Imports WebControl
Imports AdvancedDataGridView
Imports App

Partial Public Class frm_cstmTagging
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Get data from DB
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GetData()
        ' If anything before the hierarchy block throws, ModelDataSet keeps whatever was last
        ' assigned, for example the cached set from the next line. The outer catch only shows the
        ' message, and LoadSettings still runs afterwards.
        Try

            ModelDataSet = clsDataCache.objectDataCache()
            Log("Get DataSet from DB")
            ' The remote connection is initialised here, so it is set up before the Get* calls
            ' below, which all pass the same AppSettings.Connection.
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetWebPath(), EnumLookup.GetInt(262356))

            ' Word reports come back from the server as a DataSet. Any other type comes back as a
            ' payload that DataSetCodec decompresses as an Excel report. Either result replaces
            ' the cached set.
            If XBRL.Type = nvReportType.WORD_REPORT Then
                ModelDataSet = _remoteServer.GetExcelDataSetNew(AppSettings.Connection, AppSettings.ConnectionStatus)
            Else
                ModelDataSet = WebControlCS.DataSetCodec.DecompressDataSet(_remoteServer.GetExcelDataNew(AppSettings.Connection, AppSettings.ConnectionStatus), nvReportType.EXCEL_REPORT)
            End If
            ' This inner Try means a failure to fetch the hierarchy table shows a dialog without
            ' skipping the table logging below.
            Try

                'Datatable hierarchy
                Dim oTableHierarchy As DataTable = _remoteServer.GetDataTableNew1(AppSettings.Connection, ManifestDataHolder.GetString2(11584), AppSettings.ConnectionStatus)
                ' The fetched table is renamed so that it takes the place of any table already
                ' held under that name.
                oTableHierarchy.TableName = ManifestDataHolder.GetString2(12130)
                ' DataTableCollection.Add throws on a duplicate table name, so the old table is
                ' removed first. RemoveUnselectedHeirarchyFromGlobalDic runs only when an older
                ' table existed.
                If ModelDataSet.Tables.Contains(ManifestDataHolder.GetString2(12130)) Then
                    ModelDataSet.Tables.Remove(ManifestDataHolder.GetString2(12130))
                    HelperModule.RemoveUnselectedHeirarchyFromGlobalDic(ModelDataSet)
                End If

                ModelDataSet.Tables.Add(oTableHierarchy)
            Catch ex As Exception
                Dim mssg As DialogResult = ShowErrorDialog(ex.Message)
            End Try

            Dim DataTableArray As DataTable
            ' Writes every table name to the log for diagnosis. A failure while logging is
            ' ignored.
            Try
                For Each DataTableArray In ModelDataSet.Tables
                    Log(DataTableArray.TableName)
                Next
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim mssg As DialogResult = ShowErrorDialog(ex.Message)
        End Try
        LoadSettings()

    End Sub
    ''' <summary>
    ''' An edit is saved only when the normalized cell text differs from the stored SelectedNodeKey,
    ''' SelectedNodeName or SelectedNodeValue for that column, so clicking an unchanged cell does
    ''' nothing. Values in columns 1 and 3 are formatted and rounded, then passed as the third or
    ''' fourth argument of SaveTagging and persisted by SaveTaggingData. Column 4 text goes
    ''' unrounded to SaveNewNode. Each branch ends with HandleNodeChanged so the view reflects the
    ''' save.
    ''' </summary>
    Private Sub OnCellClick(sender As Object, e As DataGridViewCellEventArgs)
        If e.ColumnIndex = 1 And Trim(TextConverter.Normalize(CStr(tgv_Taxonomy(e.ColumnIndex, e.RowIndex).Value))) <> SelectedNodeKey Then
            Dim dblValue As Double = RoundValue(CStr(NumberConverter.Format(Trim(TextConverter.Normalize(CStr(tgv_Taxonomy(e.ColumnIndex, e.RowIndex).Value))))), "")
            SaveTagging(tgv_Taxonomy.CurrentNode, Nothing, CStr(dblValue), "")
            SaveTaggingData()
            HandleNodeChanged(tgv_Taxonomy.CurrentNode)
        ElseIf e.ColumnIndex = 3 And Trim(TextConverter.Normalize(CStr(tgv_Taxonomy(e.ColumnIndex, e.RowIndex).Value))) <> SelectedNodeName Then
            Dim dblValue As Double = RoundValue(CStr(NumberConverter.Format(Trim(TextConverter.Normalize(CStr(tgv_Taxonomy(e.ColumnIndex, e.RowIndex).Value))))), "")
            SaveTagging(tgv_Taxonomy.CurrentNode, Nothing, "", CStr(dblValue))
            SaveTaggingData()
            HandleNodeChanged(tgv_Taxonomy.CurrentNode)
        ElseIf e.ColumnIndex = 4 And Trim(TextConverter.Normalize(CStr(tgv_Taxonomy(e.ColumnIndex, e.RowIndex).Value))) <> SelectedNodeValue Then
            SaveNewNode(tgv_Taxonomy.CurrentNode, Trim(TextConverter.Normalize(CStr(tgv_Taxonomy(e.ColumnIndex, e.RowIndex).Value))))
            HandleNodeChanged(tgv_Taxonomy.CurrentNode)
        End If
    End Sub
    Private Sub ShowContextMenu(sender As Object, e As DataGridViewCellMouseEventArgs) Handles tgv_Taxonomy.CellMouseClick
        ' The menu opens only for a left click that has a current node and a cmb_Name selection.
        If e.Button = MouseButtons.Left And (tgv_Taxonomy.CurrentNode Is Nothing) = False Then
            If cmb_Name.SelectedIndex >= 0 Then
                ' No menu is shown when the node's AccountCode_CustumTagging cell equals the first
                ' cell of the root node Nodes(0).
                If NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(NodeNo.AccountCode_CustumTagging) <> NodeAccessor.GetCells(tgv_Taxonomy.Nodes(0))(0) Then
                    ' Change sign is offered only for nodes whose default cell style isTotalValue
                    ' recognises.
                    If isTotalValue(FormatString(DefaultCellStyleReader.GetDefaultCellStyle(tgv_Taxonomy.CurrentNode)), NodeStyleColorProvider.CreateDefault()) Then
                        ChangeSignToolStripMenuItem.Visible = True
                    Else
                        ChangeSignToolStripMenuItem.Visible = False
                    End If
                    ' Linked and in use offers Remove; linked but unused offers Add; not linked
                    ' hides both.
                    If IsTagLinked(tgv_Taxonomy.CurrentNode) Then
                        If IsTagInUse(tgv_Taxonomy.CurrentNode) Then
                            'Remove and Edit footnote visible
                            RemoveNoteNoToolStripMenuItem.Visible = True
                            AddNoteNoToolStripMenuItem.Visible = False
                        Else
                            RemoveNoteNoToolStripMenuItem.Visible = False
                            AddNoteNoToolStripMenuItem.Visible = True
                        End If
                    Else
                        RemoveNoteNoToolStripMenuItem.Visible = False
                        AddNoteNoToolStripMenuItem.Visible = False
                    End If
                    ' These four items are hidden on every opening of the menu.
                    AddFootNoteToolStripMenuItem.Visible = False
                    EditFootNoteToolStripMenuItem.Visible = False
                    CurrentYearToolStripMenuItem1.Visible = False
                    PreviousYearToolStripMenuItem1.Visible = False
                    Dim dtHierarchy As DataTable = ModelDataSet.Tables(ManifestDataHolder.GetString2(364744))
                    ' The filter combines the selected combo item's ItemData with the node's first
                    ' cell. Any matching row makes Remove footnote visible.
                    Dim aryHierarchy() As DataRow = dtHierarchy.Select(ManifestDataHolder.GetString2(129004) & CStr(cmb_Name.ItemData(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(81708) & CStr(NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(0)) & ManifestDataHolder.GetString2(12688))
                    If aryHierarchy.Length > 0 Then
                        RemoveFootNoteToolStripMenuItem.Visible = True
                    Else
                        RemoveFootNoteToolStripMenuItem.Visible = False
                    End If
                    ' Kind 1 shows only Go to note, kinds 2 to 4 show both go-to items, and kinds
                    ' 0 and 5 hide both.
                    Dim CheckParent As Integer = GetNoteKind(tgv_Taxonomy.CurrentNode)
                    If CheckParent = 0 Or CheckParent = 5 Then
                        GoToNoteToolStripMenuItem.Visible = False
                        GoToParentToolStripMenuItem.Visible = False
                    ElseIf CheckParent = 1 Then
                        GoToNoteToolStripMenuItem.Visible = True
                        GoToParentToolStripMenuItem.Visible = False
                    ElseIf CheckParent = 2 Or CheckParent = 3 Or CheckParent = 4 Then
                        GoToNoteToolStripMenuItem.Visible = True
                        GoToParentToolStripMenuItem.Visible = True
                    End If
                    ' The menu opens at the _columnIndex and _levelCount field values relative to
                    ' the grid, not at the mouse position in e.
                    ContextMenuStrip1.Show(tgv_Taxonomy, _columnIndex, _levelCount)
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Column 0 looks up the row filtered with AppSettings.Original and column 1 the row with
    ''' AppSettings.Current. Only the first matching row's text is used, and only when it is not
    ''' blank. The header row (RowIndex -1) is excluded, and any exception leaves no balloon.
    ''' </summary>
    Private Sub ShowCellBalloon(sender As Object, e As DataGridViewCellEventArgs)
        Try
            Dim ary() As DataRow
            If e.ColumnIndex = 0 And e.RowIndex >= 0 Then
                Dim selectedValue As AdvancedDataGridView.TreeGridNode
                selectedValue = (tgv_Taxonomy.GetNodeForRow(e.RowIndex))
                Dim dt As DataTable = ModelDataSet.Tables(ManifestDataHolder.GetString2(364744))
                ary = dt.Select(ManifestDataHolder.GetString2(129004) & CStr(cmb_Name.ItemData(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(81708) & CStr(NodeAccessor.GetCells(selectedValue)(0)) & ManifestDataHolder.GetString2(21329) & AppSettings.Original)
                If ary.Length > 0 Then
                    If Trim(CStr(ary(0).Item(ManifestDataHolder.GetString2(42294)))) <> "" Then
                        PopupBalloon(Trim(CStr(ary(0).Item(ManifestDataHolder.GetString2(42294)))), Me, CType(EnumLookup.GetInt(262648), ToolTipIcon), ManifestDataHolder.GetString2(364763), EnumLookup.GetInt(262652), EnumLookup.GetInt(262656))
                    End If
                End If
            ElseIf e.ColumnIndex = 1 And e.RowIndex >= 0 Then
                Dim selectedValue As AdvancedDataGridView.TreeGridNode
                selectedValue = (tgv_Taxonomy.GetNodeForRow(e.RowIndex))
                Dim dt As DataTable = ModelDataSet.Tables(ManifestDataHolder.GetString2(364744))
                ary = dt.Select(ManifestDataHolder.GetString2(129004) & CStr(cmb_Name.ItemData(cmb_Name.SelectedIndex)) & ManifestDataHolder.GetString2(81708) & CStr(NodeAccessor.GetCells(selectedValue)(0)) & ManifestDataHolder.GetString2(21329) & AppSettings.Current)
                If ary.Length > 0 Then
                    If Trim(CStr(ary(0).Item(ManifestDataHolder.GetString2(42294)))) <> "" Then
                        PopupBalloon(Trim(CStr(ary(0).Item(ManifestDataHolder.GetString2(42294)))), Me, CType(EnumLookup.GetInt(262728), ToolTipIcon), ManifestDataHolder.GetString2(364763), EnumLookup.GetInt(262732), EnumLookup.GetInt(262736))
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Places the balloon relative to the mouse in _Control's client coordinates: right by addXaXIS
    ''' and up by addyaXIS. For example, a mouse at client point (100, 50) with the defaults gives
    ''' (120, 30). The tip stays for 10000 ms.
    ''' </summary>
    Public Sub PopupBalloon(ByVal _Message As String, ByVal _Control As Control, Optional ByVal _TipIcon As ToolTipIcon = ToolTipIcon.Info, Optional ByVal _TipTitle As String = "Input Validation Error..!!", Optional ByVal addXaXIS As Integer = 20, Optional ByVal addyaXIS As Integer = 20)
        _toolTip.IsBalloon = True
        _toolTip.ToolTipTitle = _TipTitle
        _toolTip.ToolTipIcon = _TipIcon

        _toolTip.ShowAlways = False
        _toolTip.ShowAlways = False
        _toolTip.Show(_Message, _Control, _Control.PointToClient(MousePosition).X + addXaXIS, _Control.PointToClient(MousePosition).Y - addyaXIS, 10000)
    End Sub
    ''' <summary>
    ''' Branch order matters: Ctrl+Shift+C is tested before plain Ctrl+C, and Ctrl+F10 before plain
    ''' F10. Otherwise the combined keys would fall into the simpler branches.
    ''' </summary>
    Private Sub OnTaxonomyKeyDown(sender As Object, e As KeyEventArgs) Handles tgv_Taxonomy.KeyDown
        ' Ctrl+A and the Down arrow both call RemoveTagsFromSelection.
        If (e.Control And e.KeyCode = Keys.A) Or e.KeyCode = Keys.Down Then
            RemoveTagsFromSelection()
        ElseIf e.KeyCode = Keys.Left Then
            RebuildNodeCells(Nothing, Nothing)
        ElseIf e.KeyCode = Keys.Escape Then
            ' Escape clears the remembered file path, file name and cell address and blanks the
            ' status label.
            _filePath = "" : _fileName = "" : _cellAddress = "" : StatusLabel.Text = ""
        ElseIf e.KeyCode = Keys.Right Then
            ExpandWithNote(tgv_Taxonomy.CurrentNode)
        ElseIf e.Control And e.Shift And e.KeyCode = Keys.C Then
            ' The custom calculation form receives the DataSet and the current node before it is
            ' shown modally. It is disposed once the dialog closes.
            FormRegistry.CustomCalcForm = New Frm_CustomCalNew
            FormRegistry.CustomCalcForm.SendOption(ModelDataSet, tgv_Taxonomy.CurrentNode)
            Dim mssg As DialogResult = FormRegistry.CustomCalcForm.ShowDialog()
            FormRegistry.CustomCalcForm.Dispose()
        ElseIf e.Control And e.KeyCode = Keys.F10 Then
            OnResetClicked(Nothing, Nothing)
        ElseIf e.KeyCode = Keys.F8 Then
            ' F8 restyles the current node's cells: cell 3 when the tag is linked, otherwise cells
            ' 1 and 4. Cells 0 and 2 are restyled in both branches of the total check.
            If Not (tgv_Taxonomy.CurrentNode Is Nothing) Then

                If IsTagLinked(tgv_Taxonomy.CurrentNode) Then
                    SetDataGridViewCellStyle(tgv_Taxonomy.CurrentNode.Cells(3), True)
                Else
                    SetDataGridViewCellStyle(tgv_Taxonomy.CurrentNode.Cells(1), True)
                    SetDataGridViewCellStyle(tgv_Taxonomy.CurrentNode.Cells(4), True)
                End If
                If isTotalValue(FormatString(DefaultCellStyleReader.GetDefaultCellStyle(tgv_Taxonomy.CurrentNode)), NodeStyleColorProvider.CreateDefault()) Then
                    SetDataGridViewCellStyle(tgv_Taxonomy.CurrentNode.Cells(0), True)
                    SetDataGridViewCellStyle(tgv_Taxonomy.CurrentNode.Cells(2), True)
                Else
                    SetDataGridViewCellStyle(tgv_Taxonomy.CurrentNode.Cells(0), True)
                    SetDataGridViewCellStyle(tgv_Taxonomy.CurrentNode.Cells(2), True)
                End If
            End If
        ElseIf e.KeyCode = Keys.F9 And (tgv_Taxonomy.CurrentNode Is Nothing) = False Then
            OpenPropertyForm(Nothing, Nothing)
        ElseIf e.KeyCode = Keys.F10 And (tgv_Taxonomy.CurrentNode Is Nothing) = False Then
            'copy left to Right value
            tgv_Taxonomy.CurrentCell = tgv_Taxonomy.CurrentNode.Cells(0)
            AppHelpers.EventLog.Write(ManifestDataHolder.GetString2(364970))
        ElseIf e.Control And e.KeyCode = Keys.C Then
            If Not (tgv_Taxonomy.CurrentNode Is Nothing) Then
                ' Ctrl+C expands the whole subtree below the current node.
                ExpandAllNodes(tgv_Taxonomy.CurrentNode)
            End If
        ElseIf e.KeyCode = Keys.F2 Then
            HandleTaggingCommand(True)
        ElseIf e.Control And e.KeyCode = Keys.G And (tgv_Taxonomy.CurrentNode Is Nothing) = False Then
            ' Ctrl+G saves the current node only when its style counts as a total value.
            If isTotalValue(FormatString(DefaultCellStyleReader.GetDefaultCellStyle(tgv_Taxonomy.CurrentNode)), NodeStyleColorProvider.CreateDefault()) Then
                SaveCurrentNode()
            End If
        ElseIf e.Shift And e.KeyCode = Keys.Delete And (tgv_Taxonomy.CurrentNode Is Nothing) = False Then
            ' Shift+Delete beeps and passes the text of one of the node's cells to
            ' TextActionHelper.SetText.
            AlertBeeper.Beep()
            TextActionHelper.SetText(CStr(NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(EnumLookup.GetInt(262900))))
        End If

    End Sub
    ''' <summary>
    ''' Returns the first match in a fixed order. It returns 1, 2 or 3 when the node's HierarchyID
    ''' matches a row under the first, second or third filter of one table. It returns 4 when an
    ''' ancestor matches the second filter, otherwise 5. All three Selects run even when the first
    ''' one matches. Calling FindNoteAncestor also overwrites _currentNodeName.
    ''' </summary>
    Private Function GetNoteKind(e As TreeGridNode) As Integer

        Dim aryHierarchy() As DataRow = ModelDataSet.Tables(ManifestDataHolder.GetString2(12650)).Select(ManifestDataHolder.GetString2(219394) & CStr(NodeAccessor.GetCells(e)(NodeNo.HierarchyID)) & ManifestDataHolder.GetString2(12688))

        Dim aryHierarchyOnBS As DataRow() = ModelDataSet.Tables(ManifestDataHolder.GetString2(12650)).Select(ManifestDataHolder.GetString2(364979) & CStr(NodeAccessor.GetCells(e)(NodeNo.HierarchyID)) & ManifestDataHolder.GetString2(12688))

        Dim aryIndicator_Count As DataRow() = ModelDataSet.Tables(ManifestDataHolder.GetString2(12650)).Select(ManifestDataHolder.GetString2(365004) & CStr(NodeAccessor.GetCells(e)(NodeNo.HierarchyID)) & ManifestDataHolder.GetString2(12688))

        If aryHierarchy.Length > 0 Then
            Return 1
        ElseIf aryHierarchyOnBS.Length > 0 Then
            Return 2
        ElseIf aryIndicator_Count.Length > 0 Then
            Return 3
        ElseIf FindNoteAncestor(e) Then
            Return 4
        Else
            Return 5
        End If

    End Function
    ''' <summary>
    ''' Uses the same precedence as GetNoteKind. Each branch takes a label from the matched row,
    ''' turns it into a path with LabelPathIndex, and selects that node. The node made current by
    ''' SelectNodeByPath is then expanded, so the selection has to succeed before Expand. When no
    ''' check matches, nothing happens, and exceptions are ignored.
    ''' </summary>
    Private Sub ExpandWithNote(e As TreeGridNode)
        Try
            Dim aryHierarchy() As DataRow = ModelDataSet.Tables(ManifestDataHolder.GetString2(12650)).Select(ManifestDataHolder.GetString2(219394) & CStr(NodeAccessor.GetCells(e)(NodeNo.HierarchyID)) & ManifestDataHolder.GetString2(12688))

            Dim aryHierarchyOnBS As DataRow() = ModelDataSet.Tables(ManifestDataHolder.GetString2(12650)).Select(ManifestDataHolder.GetString2(364979) & CStr(NodeAccessor.GetCells(e)(NodeNo.HierarchyID)) & ManifestDataHolder.GetString2(12688))

            Dim aryIndicator_Count As DataRow() = ModelDataSet.Tables(ManifestDataHolder.GetString2(12650)).Select(ManifestDataHolder.GetString2(365004) & CStr(NodeAccessor.GetCells(e)(NodeNo.HierarchyID)) & ManifestDataHolder.GetString2(12688))

            If aryHierarchy.Length > 0 Then
                Dim str As String = CStr(aryHierarchy(0).Item(ManifestDataHolder.GetString2(12887)))
                ' For the first kind, two fixed cell values replace the row's label with a fixed
                ' name before the path lookup.
                If Trim(TextNormalizer.Normalize(CStr(NodeAccessor.GetCells(e)(EnumLookup.GetInt(263024))))) = Trim(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(365033))) Then
                    str = ManifestDataHolder.GetString2(365289)
                    SelectNodeByPath(CStr(LabelPathIndex(str)), "", EnumLookup.GetInt(263032) <> 0, EnumLookup.GetInt(263036) <> 0)
                ElseIf Trim(TextNormalizer.Normalize(CStr(NodeAccessor.GetCells(e)(EnumLookup.GetInt(263048))))) = Trim(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(366035))) Then
                    str = ManifestDataHolder.GetString2(366285)
                    SelectNodeByPath(CStr(LabelPathIndex(str)), "", EnumLookup.GetInt(263056) <> 0, EnumLookup.GetInt(263060) <> 0)
                Else
                    SelectNodeByPath(CStr(LabelPathIndex(str)), "", EnumLookup.GetInt(263064) <> 0, EnumLookup.GetInt(263068) <> 0)
                End If
                tgv_Taxonomy.CurrentNode.Expand()
            ElseIf aryHierarchyOnBS.Length > 0 Then
                Dim str As String = CStr(aryHierarchyOnBS(0).Item(ManifestDataHolder.GetString2(12743)))
                SelectNodeByPath(CStr(LabelPathIndex(str)), "", EnumLookup.GetInt(263080) <> 0, EnumLookup.GetInt(263084) <> 0)
                tgv_Taxonomy.CurrentNode.Expand()
            ElseIf aryIndicator_Count.Length > 0 Then
                Dim str As String = CStr(aryIndicator_Count(0).Item(ManifestDataHolder.GetString2(12691)))
                SelectNodeByPath(CStr(LabelPathIndex(str)), "", EnumLookup.GetInt(263096) <> 0, EnumLookup.GetInt(263100) <> 0)
                tgv_Taxonomy.CurrentNode.Expand()
            ElseIf FindNoteAncestor(e) Then
                ' This relies on FindNoteAncestor, called in the ElseIf condition just above,
                ' having filled _currentNodeName.
                Dim str As String = _currentNodeName
                SelectNodeByPath(CStr(LabelPathIndex(str)), "", EnumLookup.GetInt(263104) <> 0, EnumLookup.GetInt(263108) <> 0)
                tgv_Taxonomy.CurrentNode.Expand()
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Walks from e up through Parent. The walk stops when the node's cell at one index equals the
    ''' root node's cell at another. The first node that matches the second filter wins, starting
    ''' with e itself. Its row's label is stored in _currentNodeName and True is returned. If the
    ''' walk ends without a match, the name is cleared and False is returned.
    ''' </summary>
    Private Function FindNoteAncestor(e As TreeGridNode) As Boolean
        _currentNodeName = ""
        Dim node As TreeGridNode = e
        Dim aryHierarchy() As DataRow
        Do While NodeAccessor.GetCells(node)(EnumLookup.GetInt(263120)) <> NodeAccessor.GetCells(tgv_Taxonomy.Nodes(0))(EnumLookup.GetInt(263136))
            aryHierarchy = ModelDataSet.Tables(ManifestDataHolder.GetString2(12650)).Select(ManifestDataHolder.GetString2(364979) & CStr(NodeAccessor.GetCells(node)(NodeNo.HierarchyID)) & ManifestDataHolder.GetString2(12688))
            If aryHierarchy.Length <> 0 Then
                _currentNodeName = CStr(aryHierarchy(0).Item(ManifestDataHolder.GetString2(12743)))
                Return True
            End If
            node = node.Parent
        Loop
        _currentNodeName = ""
        Return False
    End Function
    ''' <summary>
    ''' Splits the reference into three numbers. The value in columnIndex is used as a sheet index,
    ''' while rowCount and rowIndex locate the cell. Errors at any point are ignored, so a bad
    ''' reference just leaves the spreadsheet unchanged from that step on.
    ''' </summary>
    Private Sub ShiftSpreadsheetRange(ByVal reference As String)
        Try
            Dim columnIndex As Integer = GetColumnIndex(reference)
            Dim rowCount As Integer = GetRowCount(reference)
            Dim rowIndex As Integer = GetRowIndex(reference)
            Try
                ' The active sheet is set to the target sheet until its index equals columnIndex.
                ' A target above or below the active index is activated directly. Exceptions
                ' inside this loop are caught separately so the cell steps below still run.
                Do
                    If columnIndex > SheetIndexReader.GetIndex(SpreadsheetPartReader.GetActiveSheet(Spreadsheet)) Then
                        ActiveSheetSetter.SetActiveSheet(WorkbookSheetsAccessor.GetWorksheets(SpreadsheetDocumentGetter.GetDocument(Spreadsheet)), IndexedSheetReader.GetSheet(WorkbookSheetsAccessor.GetWorksheets(SpreadsheetDocumentGetter.GetDocument(Spreadsheet)), columnIndex))
                    Else
                        If columnIndex >= SheetIndexReader.GetIndex(SpreadsheetPartReader.GetActiveSheet(Spreadsheet)) Then
                            Exit Do
                        End If
                        ActiveSheetSetter.SetActiveSheet(WorkbookSheetsAccessor.GetWorksheets(SpreadsheetDocumentGetter.GetDocument(Spreadsheet)), IndexedSheetReader.GetSheet(WorkbookSheetsAccessor.GetWorksheets(SpreadsheetDocumentGetter.GetDocument(Spreadsheet)), columnIndex))
                    End If
                Loop
            Catch ex As Exception
            End Try
            ' The target cell is cleared and given the fill colour from ColorCodeProvider, then
            ' its sheet is made active again.
            SpreadsheetCellHelper.Clear(RowColumnCellReader.GetCell(SheetCellsAccessor.GetCells(IndexedSheetReader.GetSheet(WorkbookSheetsAccessor.GetWorksheets(SpreadsheetDocumentGetter.GetDocument(Spreadsheet)), columnIndex)), rowCount, rowIndex))
            CellFillSetter.SetFillColor(RowColumnCellReader.GetCell(SheetCellsAccessor.GetCells(IndexedSheetReader.GetSheet(WorkbookSheetsAccessor.GetWorksheets(SpreadsheetDocumentGetter.GetDocument(Spreadsheet)), columnIndex)), rowCount, rowIndex), ColorCodeProvider.GetColor())
            ActiveSheetSetter.SetActiveSheet(WorkbookSheetsAccessor.GetWorksheets(SpreadsheetDocumentGetter.GetDocument(Spreadsheet)), IndexedSheetReader.GetSheet(WorkbookSheetsAccessor.GetWorksheets(SpreadsheetDocumentGetter.GetDocument(Spreadsheet)), columnIndex))
            ' The highlighted cell is selected on the active sheet, and the sheet scrolls by the
            ' first coordinate, rowCount.
            SelectedCellSetter.SelectCell(SpreadsheetPartReader.GetActiveSheet(Spreadsheet), RowColumnCellReader.GetCell(SheetCellsAccessor.GetCells(SpreadsheetPartReader.GetActiveSheet(Spreadsheet)), rowCount, rowIndex))
            SheetRowScroller.ScrollToRow(SpreadsheetPartReader.GetActiveSheet(Spreadsheet), rowCount)
        Catch ex As Exception
        End Try
    End Sub
End Class
