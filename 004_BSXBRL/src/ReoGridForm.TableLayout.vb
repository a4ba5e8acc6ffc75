' Builds the grid view for one reporting table: AddTables reads the table's definition row from
' AppSettings.ImportData by id, prepares the form's labels, combos and visibility, then fills the
' ReoGrid sheet either as an element tree under a merged title band or as a flat element list
' under a placeholder title cell. It calls other members of the partial class in a fixed order:
' MapReportType, LoadReferenceData and SyncRemoteData run before the grid is filled;
' LoadElementTree, TryLoadTreeData and LoadElementNodes supply _allNodes and _elementNodes;
' FillTopLevelRows and FillElementRows write them; and ApplyCellFormatting runs last. Fields such
' as _reportCode and _viewMode are written here and read by those later steps, and _currentRow2
' and _currentColumn are read after the fill calls to size and select the sheet. Progress goes
' through SessionState.ShowError, and any exception in the main Try becomes one such message
' instead of propagating.
Imports App
Imports App.EnumLookup
Imports App.ManifestDataHolder
Imports App.StringComparer
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Graphics

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

#Region " Reporting Entity Load Screen Design Method Call Area "

    ''' <summary>
    ''' id picks the definition row in the import data, tbname is the provisional report code and
    ''' appears in the progress texts, DispTyp is compared against fixed values to choose
    ''' report-type mapping and view mode, and modName is kept in _currentKey.
    ''' </summary>
    Public Sub AddTables(ByVal id As Integer, ByVal tbname As String, Optional ByVal DispTyp As Integer = -1, Optional ByVal modName As String = "")
        ' CompareString returns 0 for equal strings, so this block runs only when
        ' AppSettings.EmptyText is empty; the EndTrace at the end of the method uses the same
        ' test.
        If CompareString(AppSettings.EmptyText, "", GetInt(403344) <> 0) = 0 Then
            SessionState.BeginTrace(GetInt(403348), GetInt(403352))
            ' A new frm_MDI is created and shown when none is registered or the registered one is
            ' no longer available; otherwise the existing one is only focused and the focus result
            ' is discarded.
            If FormRegistry.MdiForm Is Nothing OrElse Not FormShownChecker.IsAvailable(FormRegistry.MdiForm) Then
                FormRegistry.MdiForm = New frm_MDI()
                WindowStateSetter.Apply(FormRegistry.MdiForm, CType(GetInt(403356), FormWindowState))
                FormDisplayer.Apply(FormRegistry.MdiForm)
            Else
                Dim lv As Boolean = ControlFocuser.Focus(FormRegistry.MdiForm)
            End If
        End If
        ' _isDirty2 is set on entry and set again when the tree branch completes; the flat branch
        ' leaves the entry value in place.
        _isDirty2 = GetInt(403360) <> 0
        PendingItems = ListFactory.CreateStyle()
        If CompareString(AppSettings.EmptyText, "", GetInt(403364) <> 0) = 0 Then
            ' Progress checkpoint: the same EmptyText test and a text built around tbname recur at
            ' each later stage.
            SessionState.ToStr(FilterBuilder3.BuildFilter(GetString2(490278), tbname, GetString2(26516)), GetInt(403368), GetInt(403372))
        End If
        ' The monetary unit is read once and reused for both the label and the rounding combo
        ' below.
        Dim unit As String = SessionState.ToValueText(AppSettings.ItemCount)
        LabelTextSetter.SetText(lbl_Monetory, FilterBuilder3.BuildFilter(GetString2(490305), unit, GetString2(368099)))
        ApplyColourScheme()
        Try
            ComboItemsClearer.Clear(ComboItemsProvider.GetItems(cmb_Year))
            VisibilitySetter.Apply(GroupBox1, GetInt(403376) <> 0)
            VisibilitySetter.Apply(ComboBox2, GetInt(403380) <> 0)
            VisibilitySetter.Apply(Button1, GetInt(403384) <> 0)
            ' The column count can come from a file in the application folder: a missing file
            ' keeps the current _columnCount, and content that cannot be read or parsed falls back
            ' to a fixed value.
            Try
                If FileChecker.Exists(FilterBuilder.BuildFilter(AppPaths2.GetFolder(), GetString2(490388))) Then
                    _columnCount = CInt(Fix(IntegerConverter.Convert(NumberConverter.Format(SessionState.Clean(FileTextReader.ReadAll(FilterBuilder.BuildFilter(AppPaths2.GetFolder(), GetString2(490388))))))))
                End If
            Catch countEx As Exception
                _columnCount = GetInt(403388)
            End Try
            ' Whichever source supplied it, a count below the minimum is replaced, so an empty or
            ' zero value cannot produce a sheet with too few columns.
            If _columnCount < GetInt(403392) Then
                _columnCount = GetInt(403396)
            End If
            ' Initial sheet size only; the sheet is resized again after the rows have been filled.
            RowCountSetter.Apply(GridAccessor.GetSheet(ReoGridControl1), GetInt(403400))
            ColumnCountSetter.Apply(GridAccessor.GetSheet(ReoGridControl1), _columnCount)
            ' _reportCode starts as tbname so MapReportType and ReferenceCode can use it, but it
            ' is overwritten from the definition row further down.
            _reportCode = tbname
            ReferenceCode = ""
            If DispTyp <> GetInt(403404) Then
                If CompareString(AppSettings.EmptyText, "", GetInt(403408) <> 0) = 0 Then
                    MapReportType()
                Else
                    ReferenceCode = FilterBuilder3.BuildFilter(GetString2(75898), SessionState.ToStr(_reportCode), GetString2(12688))
                End If
            End If

            ' _itemList and PendingItems are rebuilt on every call, so nothing from an earlier
            ' load carries over.
            _itemList = ListFactory.CreateStyle()
            _currentKey = modName
            SessionState.ShowError(GetString2(490411))
            LoadReferenceData()
            SessionState.ShowError(GetString2(490452))
            If CompareString(AppSettings.EmptyText, "", GetInt(403412) <> 0) = 0 Then
                SessionState.ToStr(FilterBuilder3.BuildFilter(GetString2(490485), tbname, GetString2(26516)), GetInt(403416), GetInt(403420))
            End If
            ' All later reads index xbrl_table at fixed positions, so if no row matches id the
            ' IndexOutOfRangeException lands in the outer Catch and the rest of the setup is
            ' skipped.
            Dim xbrl_table() As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), GetString2(36402)), FilterBuilder.BuildFilter(GetString2(28053), IndexFormatter.ToText(id)))
            EntityId = CInt(Fix(IntegerConverter.Convert(NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(xbrl_table(GetInt(403424)), GetString2(75992)))))))
            _currentRow = CInt(Fix(IntegerConverter.Convert(NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(xbrl_table(GetInt(403428)), GetString2(265573)))))))
            _reportCode = SessionState.Clean(RowFieldReader.GetColumnValue(xbrl_table(GetInt(403432)), GetString2(21130)))
            _parentKey = SessionState.Clean(RowFieldReader.GetColumnValue(xbrl_table(GetInt(403436)), GetString2(27604)))
            OperatorId = SessionState.Clean(RowFieldReader.GetColumnValue(xbrl_table(GetInt(403440)), GetString2(28060)))
            ' _filterText comes from a second lookup keyed by OperatorId; if that lookup finds
            ' nothing, the same exception path applies.
            _filterText = SessionState.Clean(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), GetString2(36402)), FilterBuilder3.BuildFilter(GetString2(28307), OperatorId, GetString2(12688)))(GetInt(403444)), GetString2(21130)))
            ' VB Or evaluates both comparisons; the rounding combo is configured only for these
            ' two report codes.
            If CompareString(_reportCode, GetString2(29792), GetInt(403448) <> 0) = GetInt(403452) Or CompareString(_reportCode, GetString2(30039), GetInt(403456) <> 0) = GetInt(403460) Then
                SessionState.ShowError(GetString2(490522))
                ' When the unit differs from the default unit text, the combo lists both and
                ' preselects the rounding stored for this operator and report, or else the unit;
                ' when they are equal, only the default is listed.
                If CompareString(unit, GetString2(78515), GetInt(403464) <> 0) <> 0 Then
                    VisibilitySetter.Apply(cmb_Round, GetInt(403468) <> 0)
                    ComboItemsClearer.Clear(ComboItemsProvider.GetItems(cmb_Round))
                    Dim def_round As Integer = CodeIndexer.Add(ComboItemsProvider.GetItems(cmb_Round), GetString2(78515))
                    Dim round As Integer = CodeIndexer.Add(ComboItemsProvider.GetItems(cmb_Round), unit)
                    Dim templateTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), GetString2(12130))
                    ' The filter is assembled from fixed expression pieces with OperatorId and
                    ' _reportCode placed between them, then joined into one filter string.
                    Dim filterParts As String() = New String(GetInt(403472) - 1) {}
                    filterParts(GetInt(403476)) = GetString2(490561)
                    filterParts(GetInt(403480)) = SessionState.ToStr(OperatorId)
                    filterParts(GetInt(403484)) = GetString2(490656)
                    filterParts(GetInt(403488)) = SessionState.ToStr(_reportCode)
                    filterParts(GetInt(403492)) = GetString2(12688)
                    Dim dt_root() As DataRow = RowSelector2.Select(templateTable, ArrayJoiner.JoinValues(filterParts))
                    If dt_root.Length > GetInt(403496) Then
                        ComboTextAssigner.Apply(cmb_Round, SessionState.Clean(RowFieldReader.GetColumnValue(dt_root(GetInt(403500)), GetString2(490733))))
                    Else
                        ComboTextAssigner.Apply(cmb_Round, unit)
                    End If
                Else
                    ComboItemsClearer.Clear(ComboItemsProvider.GetItems(cmb_Round))
                    Dim def_round As Integer = CodeIndexer.Add(ComboItemsProvider.GetItems(cmb_Round), GetString2(78515))
                    VisibilitySetter.Apply(cmb_Round, GetInt(403504) <> 0)
                    ComboTextAssigner.Apply(cmb_Round, GetString2(78515))
                End If
            Else
                VisibilitySetter.Apply(cmb_Round, GetInt(403508) <> 0)
            End If
            ' A matching DispTyp forces the view mode, shows the report code as title and sets the
            ' split container from a fixed value.
            If DispTyp = GetInt(403512) Then
                _viewMode = GetInt(403516)
                LabelTextSetter.SetText(lbl_Title, _reportCode)
                ControlVisibility.Apply(SplitContainer2, GetInt(403520) <> 0)
            Else
                ControlVisibility.Apply(SplitContainer2, GetInt(403524) <> 0)
                ' In other cases the view mode carried over from a previous load is kept, unless
                ' it still holds the sentinel value, in which case it is read from storage.
                If _viewMode = GetInt(403528) Then
                    _viewMode = ReadStoredValue()
                End If
            End If

            SessionState.ShowError(GetString2(490746))
            SyncRemoteData()

            ' numofClm decides the year entries: one entry for the first value, two for the
            ' second, and otherwise two or three depending on AppSettings.ColumnCount; the
            ' returned indexes are unused, and any failure here is swallowed silently.
            Dim numofClm As Integer = CInt(Fix(IntegerConverter.Convert(NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(xbrl_table(GetInt(403532)), GetString2(19812)))))))
            Try
                If numofClm = GetInt(403536) Then
                    Dim numofROw As Integer = CodeIndexer.Add(ComboItemsProvider.GetItems(cmb_Year), GetString2(25800))
                    VisibilitySetter.Apply(cmb_Year, GetInt(403540) <> 0)
                ElseIf numofClm = GetInt(403544) Then
                    Dim numofROw As Integer = CodeIndexer.Add(ComboItemsProvider.GetItems(cmb_Year), GetString2(25800))
                    Dim numofROw2 As Integer = CodeIndexer.Add(ComboItemsProvider.GetItems(cmb_Year), GetString2(25846))
                    VisibilitySetter.Apply(cmb_Year, GetInt(403548) <> 0)
                Else
                    If AppSettings.ColumnCount = GetInt(403552) Then
                        Dim numofROw0 As Integer = CodeIndexer.Add(ComboItemsProvider.GetItems(cmb_Year), GetString2(25800))
                        Dim numofROw As Integer = CodeIndexer.Add(ComboItemsProvider.GetItems(cmb_Year), GetString2(25846))
                    Else
                        Dim numofROw2 As Integer = CodeIndexer.Add(ComboItemsProvider.GetItems(cmb_Year), GetString2(25800))
                        Dim numofROw As Integer = CodeIndexer.Add(ComboItemsProvider.GetItems(cmb_Year), GetString2(25846))
                        Dim numofROwprevdate As Integer = CodeIndexer.Add(ComboItemsProvider.GetItems(cmb_Year), GetString2(355878))
                    End If
                    VisibilitySetter.Apply(cmb_Year, GetInt(403556) <> 0)
                End If
            Catch yearEx As Exception
            End Try
            FormTextSetter.SetText(Me, _reportCode)

            ' IsAutoFill is reset on each load and changed only when the definition row's type
            ' matches below.
            IsAutoFill = GetInt(403560) <> 0
            If CompareString(SessionState.Clean(RowFieldReader.GetColumnValue(xbrl_table(GetInt(403564)), GetString2(158391))), GetString2(312059), GetInt(403568) <> 0) = 0 Then
                VisibilitySetter.Apply(GroupBox1, GetInt(403572) <> 0)
                IsAutoFill = GetInt(403576) <> 0
                ' The loop stops at the first child row whose direct lookup returns nothing. With
                ' children A, B and C, where only A has direct children, A is passed over, B is
                ' processed and C is never reached.
                Dim childRows() As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), GetString2(36402)), FilterBuilder.BuildFilter(GetString2(490789), IndexFormatter.ToText(id)))
                For x As Integer = GetInt(403580) To childRows.Length - 1 Step GetInt(403604)
                    Dim xrow As DataRow = childRows(x)
                    Dim xbrl_chield() As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), GetString2(36402)), FilterBuilder.BuildFilter(GetString2(490789), KeyConverter.ToKey(RowFieldReader.GetColumnValue(xrow, GetString2(26016)))))
                    If xbrl_chield.Length = 0 Then
                        ' The fallback filter combines the child's parent key with its own value.
                        xbrl_chield = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), GetString2(36402)), StringConverter.ToText(StringJoiner2.Join(FilterBuilder3.BuildFilter(GetString2(28307), KeyConverter.ToKey(RowFieldReader.GetColumnValue(xrow, GetString2(27604))), GetString2(143191)), RowFieldReader.GetColumnValue(xrow, GetString2(26016)))))
                        If xbrl_chield.Length > GetInt(403584) Then
                            Dim idx As Integer = GetInt(403588)
                            ' Only the first fallback match is examined before leaving the outer
                            ' loop: if it has a grandchild, AmountText, _fieldIndex and Button1's
                            ' text come from that grandchild; otherwise CurrentRemark takes the
                            ' child row's text.
                            While idx < xbrl_chield.Length
                                Dim xrowchld As DataRow = xbrl_chield(idx)
                                Dim xbrl_chield_chld() As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ImportData), GetString2(36402)), FilterBuilder3.BuildFilter(GetString2(28053), KeyConverter.ToKey(RowFieldReader.GetColumnValue(xrowchld, GetString2(27666))), GetString2(490798)))
                                If xbrl_chield_chld.Length > GetInt(403592) Then
                                    AmountText = SessionState.Clean(RowFieldReader.GetColumnValue(xbrl_chield_chld(GetInt(403596)), GetString2(21130)))
                                    _fieldIndex = CInt(Fix(IntegerConverter.Convert(NumberConverter.Format(SessionState.Clean(RowFieldReader.GetColumnValue(xbrl_chield_chld(GetInt(403600)), GetString2(26016)))))))
                                    ButtonTextSetter.SetText(Button1, GetString2(468620))
                                    Exit For
                                End If
                                CurrentRemark = SessionState.Clean(RowFieldReader.GetColumnValue(xrow, GetString2(21130)))
                                Exit For
                            End While
                        Else
                            CurrentRemark = SessionState.Clean(RowFieldReader.GetColumnValue(xrow, GetString2(21130)))
                            Exit For
                        End If
                    End If
                Next
            End If

            If CompareString(AppSettings.EmptyText, "", GetInt(403608) <> 0) = 0 Then
                SessionState.ToStr(FilterBuilder3.BuildFilter(GetString2(490839), tbname, GetString2(26516)), GetInt(403612), GetInt(403616))
            End If
            ' The tree layout is used when the type column matches either of two values; every
            ' other type takes the flat layout in the Else branch.
            If CompareString(SessionState.Clean(RowFieldReader.GetColumnValue(xbrl_table(GetInt(403620)), GetString2(158391))), GetString2(312059), GetInt(403624) <> 0) = GetInt(403628) Or CompareString(SessionState.Clean(RowFieldReader.GetColumnValue(xbrl_table(GetInt(403632)), GetString2(158391))), GetString2(330569), GetInt(403636) <> 0) = GetInt(403640) Then
                VisibilitySetter.Apply(btn_Definition, GetInt(403644) <> 0)
                RowSizer.SetHeight(RowAccessor.GetRow(RowHeaderProvider.GetHeaders(GridAccessor.GetSheet(ReoGridControl1)), GetInt(403648)), CUShort(GetInt(403652)))
                SessionState.ShowError(GetString2(490856))
                LoadElementTree()

                ' Tree data loaded by TryLoadTreeData sets _autoHighlight one way; when that
                ' fails, the element nodes are loaded instead and _autoHighlight is set the other
                ' way.
                If TryLoadTreeData() Then
                    _autoHighlight = GetInt(403656) <> 0
                Else
                    _autoHighlight = GetInt(403660) <> 0
                    LoadElementNodes(GetInt(403664) <> 0)
                End If

                ' The view mode decides which list fills the top-level rows and which fills the
                ' element rows at the second fill; OrderBy sorts _allNodes by Order, and ToList
                ' hands over a new list.
                If _viewMode = GetInt(403668) Then
                    FillTopLevelRows(_allNodes.OrderBy(Function(s) s.Order).Select(Function(s) s).ToList())
                Else
                    FillTopLevelRows(_elementNodes)
                End If

                AlignColumnHeaders()

                ' The title band runs from a fixed start cell to a cell whose address is built
                ' from _currentRow2, so it spans however far the top-level fill reached; its last
                ' cell becomes _anchorCell.
                Dim firstCell As Cell = AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetSheet(ReoGridControl1)), GetString2(43747))
                Dim lastCell As Cell = AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetSheet(ReoGridControl1)), FilterBuilder.BuildFilter(GetString2(43469), IndexBoxer.ToText(_currentRow2)))
                _anchorCell = lastCell

                ' Each styling step resolves the same range again from firstCell and lastCell
                ' before setting merge, value, bold, wrap, alignment, font size and colour.
                RangeMerger.Apply(SpanRangeResolver.GetRange(SheetRangesReader.GetRanges(GridAccessor.GetSheet(ReoGridControl1)), CellAddressor.GetAddress(firstCell), CellAddressor.GetAddress(lastCell)))
                RangeDataSetter.SetValue(AddressRangeResolver.GetItem(SheetRangesReader.GetRanges(GridAccessor.GetSheet(ReoGridControl1)), GetString2(43747)), _reportCode)
                StyleBoldSetter.Apply(RangeStyleGetter.GetStyle(SpanRangeResolver.GetRange(SheetRangesReader.GetRanges(GridAccessor.GetSheet(ReoGridControl1)), CellAddressor.GetAddress(firstCell), CellAddressor.GetAddress(lastCell))), GetInt(403672) <> 0)
                StyleTextWrapSetter.Apply(RangeStyleGetter.GetStyle(SpanRangeResolver.GetRange(SheetRangesReader.GetRanges(GridAccessor.GetSheet(ReoGridControl1)), CellAddressor.GetAddress(firstCell), CellAddressor.GetAddress(lastCell))), CType(GetInt(403676), TextWrapMode))
                AlignmentSetter.Apply(RangeStyleGetter.GetStyle(SpanRangeResolver.GetRange(SheetRangesReader.GetRanges(GridAccessor.GetSheet(ReoGridControl1)), CellAddressor.GetAddress(firstCell), CellAddressor.GetAddress(lastCell))), CType(GetInt(403680), ReoGridHorAlign))
                RangeVerticalAligner.Apply(RangeStyleGetter.GetStyle(SpanRangeResolver.GetRange(SheetRangesReader.GetRanges(GridAccessor.GetSheet(ReoGridControl1)), CellAddressor.GetAddress(firstCell), CellAddressor.GetAddress(lastCell))), CType(GetInt(403684), ReoGridVerAlign))
                FontSizeSetter.Apply(RangeStyleGetter.GetStyle(SpanRangeResolver.GetRange(SheetRangesReader.GetRanges(GridAccessor.GetSheet(ReoGridControl1)), CellAddressor.GetAddress(firstCell), CellAddressor.GetAddress(lastCell))), DecodeFloat(403688))
                ColorSetter.Apply(RangeStyleGetter.GetStyle(SpanRangeResolver.GetRange(SheetRangesReader.GetRanges(GridAccessor.GetSheet(ReoGridControl1)), CellAddressor.GetAddress(firstCell), CellAddressor.GetAddress(lastCell))), _borderColor)
                RangeMergeSetter.Apply(SpanRangeResolver.GetRange(SheetRangesReader.GetRanges(GridAccessor.GetSheet(ReoGridControl1)), CellAddressor.GetAddress(firstCell), CellAddressor.GetAddress(lastCell)), GetInt(403692) <> 0)
                GridCellSelector.Apply(GridAccessor.GetSheet(ReoGridControl1), _currentRow2, GetInt(403696))

                If CompareString(AppSettings.EmptyText, "", GetInt(403700) <> 0) = 0 Then
                    SessionState.ToStr(FilterBuilder3.BuildFilter(GetString2(490839), tbname, GetString2(26516)), GetInt(403704), GetInt(403708))
                End If
                ' Visibility is applied to each row header from the start index up to _currentRow2
                ' less a fixed offset.
                For ChkPrio As Integer = GetInt(403716) To _currentRow2 - GetInt(403712) Step GetInt(403724)
                    RowVisibilitySetter.Apply(HeaderItemReader.GetItem(SheetRowHeadersReader.GetHeaders(GridAccessor.GetSheet(ReoGridControl1)), ChkPrio), GetInt(403720) <> 0)
                Next

                If _viewMode = GetInt(403728) Then
                    FillElementRows(_elementNodes)
                Else
                    FillElementRows(_allNodes.OrderBy(Function(s) s.Order).Select(Function(s) s).ToList())
                End If
                ' The sheet is resized after the element rows are written, using _currentColumn
                ' and _currentRow2 as they stand after the fills.
                RowCountSetter.Apply(GridAccessor.GetSheet(ReoGridControl1), _currentColumn)
                ColumnCountSetter.Apply(GridAccessor.GetSheet(ReoGridControl1), _currentRow2 - GetInt(403732))
                ' Formatting runs only after resizing, so it sees the final extent of the sheet.
                ApplyCellFormatting()
                _isDirty2 = GetInt(403736) <> 0
                SessionState.ShowError(GetString2(490883))
            Else
                ' Flat layout: only the element nodes are loaded, with no tree and no merged title
                ' band.
                VisibilitySetter.Apply(btn_Definition, GetInt(403740) <> 0)
                ControlRefresher2.Apply(btn_View)
                VisibilitySetter.Apply(btn_View, GetInt(403744) <> 0)
                LoadElementNodes(GetInt(403748) <> 0)
                FillTopLevelRows(_elementNodes)
                SessionState.ShowError(GetString2(490916))
                If CompareString(AppSettings.EmptyText, "", GetInt(403752) <> 0) = 0 Then
                    SessionState.ToStr(FilterBuilder3.BuildFilter(GetString2(490839), tbname, GetString2(26516)), GetInt(403756), GetInt(403760))
                End If

                AlignColumnHeaders()
                RowCountSetter.Apply(GridAccessor.GetSheet(ReoGridControl1), _currentColumn)
                ' The title cell gets fixed text here rather than _reportCode.
                RangeDataSetter.SetValue(AddressRangeResolver.GetItem(SheetRangesReader.GetRanges(GridAccessor.GetSheet(ReoGridControl1)), GetString2(43747)), GetString2(490951))
                ' The placeholder node tags the title cell with an empty child list and no parent,
                ' so code reading the cell's tag still receives an ElementNode.
                Dim chldSL As New ElementNode
                chldSL.ChildNodes = NodeListFactory.Create()
                chldSL.DataType = ""
                chldSL.ElementName = GetString2(128631)
                chldSL.FullPath = ""
                chldSL.Id = GetInt(403764)
                chldSL.LabelName = GetString2(490978)
                chldSL.ParentNode = Nothing
                CellTagSetter.Apply(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetSheet(ReoGridControl1)), GetString2(43747)), chldSL)
                GridCellSelector.Apply(GridAccessor.GetSheet(ReoGridControl1), _currentRow2, GetInt(403768))
                ApplyCellFormatting()

                ' StyleCell is called with Nothing as its second argument for the title cell.
                Dim cel As Cell = AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetSheet(ReoGridControl1)), GetString2(43747))
                StyleCell(cel, Nothing)
                CellVerticalAligner.Apply(CellStyleReader.GetStyle(AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetSheet(ReoGridControl1)), GetString2(43747))), CType(GetInt(403772), ReoGridVerAlign))

                ' In this branch _anchorCell is the title cell itself, whereas the tree branch
                ' uses the last cell of the merged band.
                _anchorCell = AddressedCellReader.GetCell(SheetAccessor2.GetCells(GridAccessor.GetSheet(ReoGridControl1)), GetString2(43747))
            End If
            ' VB And evaluates both sides; the If converts the view-mode test to 0 or 1 for
            ' comparison with a fixed value, and ToggleShowButton then runs with no sender and no
            ' event args.
            If CompareString(ButtonHelper.GetText(btn_Shw), GetString2(488272), GetInt(403776) <> 0) = GetInt(403780) And If(_viewMode = GetInt(403784), 1, 0) = GetInt(403788) Then
                ToggleShowButton(Nothing, Nothing)
            End If
            If CompareString(AppSettings.EmptyText, "", GetInt(403792) <> 0) = 0 Then
                SessionState.ToStr(FilterBuilder3.BuildFilter(GetString2(490839), tbname, GetString2(26516)), GetInt(403796), GetInt(403800))
            End If
        Catch ex As Exception
            ' Any failure after the MDI setup, including a missing definition row, ends here as a
            ' single message with the exception text, leaving the grid partly built.
            SessionState.ShowError(FilterBuilder.BuildFilter(GetString2(490989), ExceptionFormatter.FormatMessage(ex)))
        End Try
        ' EndTrace sits outside the Try, so it runs after both a normal finish and a caught
        ' failure.
        If CompareString(AppSettings.EmptyText, "", GetInt(403804) <> 0) = 0 Then
            SessionState.EndTrace()
        End If
    End Sub

#End Region

End Class
