' Loads report data from a remote server into a ReoGrid worksheet and lays out trees of
' ElementNode items as rows or columns. FillReportCells opens the connection, fills _dataSet, maps
' each row's key through _cellMap to a cell address, writes or accumulates the value there, and
' appends a CellDetails record to that cell's ArrayList tag. It then calls FillSummaryCells, which
' selects rows from _dataTable or _detailTable2 and highlights matched cells through
' ApplyRangeFill. UpdateMenuColors queries the same server and colours a menu item.
' FillTopLevelRows and FillElementRows place node names in cells and recurse into child nodes,
' sharing the position counters _currentColumn and _currentRow2.
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Graphics

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Opens the connection, loads the rows for _reportCode into _dataSet, and calls SetMenuColr1
    ''' on the EntityId text. The item passed is TableMenu or ExTables, chosen by _viewMode. The two
    ''' final branches differ only in which manifest key supplies the Boolean passed to
    ''' SetMenuColr1. That choice depends on whether the selected table holds more rows than a
    ''' threshold.
    ''' </summary>
    Private Sub UpdateMenuColors()
        Try
            ' InitialiseConn has to run before GetDataSet on _remoteServer. Its second argument is
            ' built by BuildFilter from the connection string and the source path.
            _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.SourcePath), App.AppPaths2.GetMachineStatus(), App.ManifestKeyHolder.GetInt(408232))

            ' _viewMode selects which query prefix wraps _reportCode. Both queries load into the
            ' table named by GetString2(19943), the same table name FillReportCells looks up
            ' later.
            If _viewMode = App.ManifestKeyHolder.GetInt(408236) Then
                _remoteServer.GetDataSet(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(494482), App.SessionState.ToStr(_reportCode), App.ManifestDataHolder.GetString2(12688)), App.AppSettings.ConnectionStatus, _dataSet, App.ManifestDataHolder.GetString2(19943))
            Else
                _remoteServer.GetDataSet(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(494581), App.SessionState.ToStr(_reportCode), App.ManifestDataHolder.GetString2(12688)), App.AppSettings.ConnectionStatus, _dataSet, App.ManifestDataHolder.GetString2(19943))
            End If

            ' Reaches the table by index rather than by name and counts its rows. If the data set
            ' lacks that table, the resulting exception lands in the Catch below.
            If App.RowCounter.Count(App.RowCollectionProvider.GetRows(App.TableAccess.GetItem(App.DataSetAccessor.GetTables(_dataSet), App.ManifestKeyHolder.GetInt(408240)))) > App.ManifestKeyHolder.GetInt(408244) Then
                ' ConditionalText.Choose returns TableMenu when _viewMode matches, else ExTables.
                ' CType then requires the chosen object to be a ToolStripMenuItem, or the cast
                ' throws into the Catch.
                Dim menuUpdated As Boolean = App.FormRegistry.LicenseConfig.SetMenuColr1(App.IndexFormatter.ToText(EntityId), App.ManifestKeyHolder.GetInt(408248) <> 0, CType(App.ConditionalText.Choose(_viewMode = App.ManifestKeyHolder.GetInt(408252), App.FormRegistry.LicenseConfig.TableMenu, App.FormRegistry.LicenseConfig.ExTables), ToolStripMenuItem))
            Else
                Dim menuUpdated As Boolean = App.FormRegistry.LicenseConfig.SetMenuColr1(App.IndexFormatter.ToText(EntityId), App.ManifestKeyHolder.GetInt(408256) <> 0, CType(App.ConditionalText.Choose(_viewMode = App.ManifestKeyHolder.GetInt(408260), App.FormRegistry.LicenseConfig.TableMenu, App.FormRegistry.LicenseConfig.ExTables), ToolStripMenuItem))
            End If
        Catch ex As Exception
            ' Every method in this part handles failure the same way: log the exception, show a
            ' message built from a prefix and the formatted exception, then call Recover. Nothing
            ' is rethrown, so callers carry on as if the call had returned.
            App.ErrorLogger.LogException(ex)
            App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(494670), App.ExceptionFormatter.FormatMessage(ex)))
            App.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Searches s for a pattern text and turns "found index equals the first manifest integer" into
    ''' 1 or 0. The function returns whether that 1 or 0 equals a second manifest integer, so the
    ''' meaning of True depends on both manifest values.
    ''' </summary>
    Public Function ContainsSpecialChars(ByVal s As String) As Boolean
        Return If(App.TextIndexFinder.FindIndex(s, App.SearchTextConverter.ToText(App.ManifestDataHolder.GetString2(494709))) = App.ManifestKeyHolder.GetInt(408264), 1, 0) = App.ManifestKeyHolder.GetInt(408268)
    End Function

    ''' <summary>
    ''' Fills the worksheet from server rows in one of two layouts picked by _viewMode. In the first
    ''' layout, each row's requirement text carries both a column key and a row number, so one
    ''' mapped column receives values on many rows. In the other layout, each row's key maps
    ''' straight to a single master cell. Both layouts keep per-cell CellDetails lists in the cell
    ''' tags and finish with FillSummaryCells.
    ''' </summary>
    Private Sub FillReportCells()
        Try
            ' Outside design mode the old data set is dropped so GetDataSet fills a fresh one. In
            ' design mode no server query is made, and whatever _dataSet already holds is read.
            If Not (_isDesignMode) Then
                _dataSet = Nothing
                _hasData = App.ManifestKeyHolder.GetInt(408272) <> 0
            End If

            ' The connection must be initialised before either GetDataSet call below.
            _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.SourcePath), App.AppPaths2.GetMachineStatus(), App.ManifestKeyHolder.GetInt(408276))
            Dim matchCount As Integer = App.ManifestKeyHolder.GetInt(408280)

            If _viewMode = App.ManifestKeyHolder.GetInt(408284) Then
                If Not (_isDesignMode) Then
                    ' The query is built from a prefix, _reportCode, a joining text and
                    ' CurrentRound, so each fill is scoped to the current report and round.
                    _remoteServer.GetDataSet(App.AppSettings.Connection, App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(494728), App.SessionState.ToStr(_reportCode), App.ManifestDataHolder.GetString2(494813), App.IndexBoxer.ToText(CurrentRound)), App.AppSettings.ConnectionStatus, _dataSet, App.ManifestDataHolder.GetString2(19943))
                End If

                ' Rows are read only when the data set holds more tables than the threshold. If it
                ' does not, the first layout writes nothing and goes straight to FillSummaryCells.
                If App.TableCounter.Count(App.DataSetAccessor.GetTables(_dataSet)) > App.ManifestKeyHolder.GetInt(408288) Then
                    ' Picks the rows belonging to OperatorId from the named table. The third
                    ' argument is passed along with the filter text.
                    Dim rows As DataRow() = App.RowSelector.SelectRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(19943)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(494840), App.SessionState.ToStr(OperatorId), App.ManifestDataHolder.GetString2(12688)), App.ManifestDataHolder.GetString2(27591))
                    For Each row As DataRow In rows
                        _hasData = App.ManifestKeyHolder.GetInt(408296) <> 0
                        ' The requirement text is parsed twice. The column key is everything after
                        ' the first separator (plus an offset), and the row index is the slice
                        ' that ends at a second separator. A requirement missing either separator
                        ' makes these calls fail or yield a wrong slice, and any exception ends
                        ' the whole fill through the Catch.
                        Dim requirement As String = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(135666)))
                        Dim columnKey As String = App.StringSlicer.Substring(requirement, App.IndexFinder.IndexOf(requirement, App.ManifestDataHolder.GetString2(12799)) + App.ManifestKeyHolder.GetInt(408300))
                        Dim rowIndex As Integer = App.CodeConverter.ToInteger(App.SubstringExtractor.Slice(requirement, App.ManifestKeyHolder.GetInt(408304), App.IndexFinder.IndexOf(requirement, App.ManifestDataHolder.GetString2(44174))))
                        ' The column key is normalised before the lookup, so _cellMap keys must
                        ' have been stored in the same normalised form for the lookup to hit.
                        Dim address As String = App.StringConverter.ToText(App.HashLookup.GetValue(_cellMap, App.TextNormalizer.Normalize(columnKey)))

                        ' Rows whose key has no mapping are skipped silently; matchCount is not
                        ' advanced for them.
                        If address IsNot Nothing Then
                            ' The mapped address contributes only its column. The row comes from
                            ' the parsed rowIndex, so the target is (rowIndex, column of the
                            ' mapped cell).
                            Dim valueCell As Cell = App.IndexedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), rowIndex, App.CellColumnIndexReader.GetColumn(App.AddressedCellReader.GetByAddress(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), address)))
                            ' node.DataType decides how the value is written. A Nothing node makes
                            ' the property access below throw into the Catch.
                            Dim node As ElementNode = ResolveElementNode(valueCell)

                            ' Any of four data types sends the row down the accumulating path.
                            ' Every other type overwrites the cell with the raw value.
                            If App.StringComparer.CompareString(node.DataType, App.ManifestDataHolder.GetString2(134871), App.ManifestKeyHolder.GetInt(408308) <> 0) = App.ManifestKeyHolder.GetInt(408312) Or
                               App.StringComparer.CompareString(node.DataType, App.ManifestDataHolder.GetString2(133761), App.ManifestKeyHolder.GetInt(408316) <> 0) = App.ManifestKeyHolder.GetInt(408320) Or
                               App.StringComparer.CompareString(node.DataType, App.ManifestDataHolder.GetString2(135176), App.ManifestKeyHolder.GetInt(408324) <> 0) = App.ManifestKeyHolder.GetInt(408328) Or
                               App.StringComparer.CompareString(node.DataType, App.ManifestDataHolder.GetString2(135336), App.ManifestKeyHolder.GetInt(408332) <> 0) = App.ManifestKeyHolder.GetInt(408336) Then
                                ' For values matching ContainsSpecialChars, or for the fourth data
                                ' type, the existing cell content and the new value are joined as
                                ' text. Otherwise both are converted to numbers and added, so
                                ' repeated rows for one cell build a total: 10 already in the cell
                                ' plus 5 in the row leaves 15.
                                If ContainsSpecialChars(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(21383)))) Then
                                    App.CellDataWriter.SetData(valueCell, App.TextConverter.Normalize(App.FilterBuilder.BuildFilter(App.SessionState.Clean(App.CellDataReader.ReadContent(valueCell)), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(21383)))))))
                                ElseIf App.StringComparer.CompareString(node.DataType, App.ManifestDataHolder.GetString2(135336), App.ManifestKeyHolder.GetInt(408340) <> 0) = 0 Then
                                    App.CellDataWriter.SetData(valueCell, App.TextConverter.Normalize(App.FilterBuilder.BuildFilter(App.SessionState.Clean(App.CellDataReader.ReadContent(valueCell)), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(21383)))))))
                                Else
                                    App.CellDataWriter.SetData(valueCell, App.DoubleBoxer.Box(App.NumberConverter.Format(App.SessionState.Clean(App.CellDataReader.ReadContent(valueCell))) + App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(21383)))))))
                                End If

                                ' The tag list is created only when the cell has none, so earlier
                                ' CellDetails entries are kept and each contributing row appends
                                ' one more.
                                If App.CellDataAccessor.GetTag(valueCell) Is Nothing Then
                                    App.CellTagSetter.SetTag(valueCell, App.ListFactory.CreateStyle())
                                End If
                                ' Records where the value came from: the row's value, its cell
                                ' reference and its account name.
                                Dim cellItem As New CellDetails
                                cellItem.CellData = App.TextConverter.Normalize(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(21383)))))
                                cellItem.CellRef = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(219197))))
                                cellItem.AccountName = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(218258))))

                                ' DirectCast requires the tag to be an ArrayList. Any other tag
                                ' type throws into the Catch.
                                Dim result2 As Integer = App.ListIndexer.Add(DirectCast(App.CellDataAccessor.GetTag(valueCell), ArrayList), cellItem)
                            Else
                                ' Non-accumulating types take only the latest value.
                                App.CellDataWriter.SetData(valueCell, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(21383)))))
                                ' The tag is replaced with a new list here, so only the most
                                ' recent row's details remain for such a cell.
                                App.CellTagSetter.SetTag(valueCell, App.ListFactory.CreateStyle())
                                Dim textItem As New CellDetails
                                textItem.CellData = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(21383))))
                                textItem.CellRef = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(219197))))
                                textItem.AccountName = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(218258))))

                                Dim result2 As Integer = App.ListIndexer.Add(DirectCast(App.CellDataAccessor.GetTag(valueCell), ArrayList), textItem)
                            End If
                            matchCount = matchCount + App.ManifestKeyHolder.GetInt(408344)
                        End If
                    Next
                End If
            Else
                If App.StringComparer.CompareString(App.StringConverter2.AsString(AmountText), "", App.ManifestKeyHolder.GetInt(408352) <> 0) <> 0 Then
                    ComboValue = CInt(App.IntegerConverter.RoundValue(App.DoubleConverter.ToDouble(App.ComboSelectedIndexReader.GetText(ComboBox2)) + App.ManifestKeyHolder.GetConstant(408356)))
                Else
                    ComboValue = CInt(App.IntegerConverter.RoundValue(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.ComboSelectionReader.GetSelectedValue(ComboBox2)))))
                End If

                If Not (_isDesignMode) Then
                    ' The query joins six parts: ComboValue, ReferenceCode and CurrentRound, each
                    ' behind its own prefix text.
                    _remoteServer.GetDataSet(App.AppSettings.Connection, App.ArrayJoiner.JoinValues(New String() {App.ManifestDataHolder.GetString2(494909), App.IndexBoxer.ToText(ComboValue), App.ManifestDataHolder.GetString2(494984), ReferenceCode, App.ManifestDataHolder.GetString2(230771), App.IndexBoxer.ToText(CurrentRound)}), App.AppSettings.ConnectionStatus, _dataSet, App.ManifestDataHolder.GetString2(19943))
                End If
                ' Unlike the first layout, there is no table-count check here. A missing table
                ' makes GetTable or SelectRows throw into the Catch.
                Dim detailRows As DataRow() = App.RowSelector.SelectRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(19943)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(494995), App.SessionState.ToStr(OperatorId), App.ManifestDataHolder.GetString2(12688)), App.ManifestDataHolder.GetString2(27591))
                For Each detailRow As DataRow In detailRows
                    ' The key field is used as the _cellMap key as it stands, without normalising
                    ' or parsing it.
                    Dim address As String = App.StringConverter.ToText(App.HashLookup.GetValue(_cellMap, App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(135666)))))

                    If address IsNot Nothing Then
                        _hasData = App.ManifestKeyHolder.GetInt(408396) <> 0
                        Dim masterCell As Cell = App.AddressedCellReader.GetByAddress(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), address)
                        ' Reads the master cell's tag late-bound through two successive indexes.
                        ' The tag must therefore be indexable twice, and the inner item must be an
                        ' ElementNode, or the CType fails.
                        Dim masterNode As ElementNode = CType(App.LateIndexReader.InvokeGet(App.LateIndexReader.InvokeGet(App.CellDataAccessor.GetTag(masterCell), New Object() {App.ManifestKeyHolder.GetInt(408408)}, Nothing), New Object() {App.ManifestKeyHolder.GetInt(408420)}, Nothing), ElementNode)

                        If App.StringComparer.CompareString(masterNode.DataType, App.ManifestDataHolder.GetString2(134871), App.ManifestKeyHolder.GetInt(408424) <> 0) = App.ManifestKeyHolder.GetInt(408428) Or
                           App.StringComparer.CompareString(masterNode.DataType, App.ManifestDataHolder.GetString2(133761), App.ManifestKeyHolder.GetInt(408432) <> 0) = App.ManifestKeyHolder.GetInt(408436) Or
                           App.StringComparer.CompareString(masterNode.DataType, App.ManifestDataHolder.GetString2(135176), App.ManifestKeyHolder.GetInt(408440) <> 0) = App.ManifestKeyHolder.GetInt(408444) Or
                           App.StringComparer.CompareString(masterNode.DataType, App.ManifestDataHolder.GetString2(135336), App.ManifestKeyHolder.GetInt(408448) <> 0) = App.ManifestKeyHolder.GetInt(408452) Then
                            ' Same four-type test as the first layout. Here the fourth type joins
                            ' text, while the others are added numerically and then formatted with
                            ' the pattern GetString2(495020), so the cell holds formatted text
                            ' rather than a boxed Double.
                            If App.StringComparer.CompareString(masterNode.DataType, App.ManifestDataHolder.GetString2(135336), App.ManifestKeyHolder.GetInt(408456) <> 0) = 0 Then
                                App.CellDataWriter.SetData(masterCell, App.TextConverter.Normalize(App.FilterBuilder.BuildFilter(App.SessionState.Clean(App.CellDataReader.ReadContent(masterCell)), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(21383)))))))
                            Else
                                App.CellDataWriter.SetData(masterCell, App.NumberFormatter.Format(App.NumberConverter.Format(App.SessionState.Clean(App.CellDataReader.ReadContent(masterCell))) + App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(21383))))), App.ManifestDataHolder.GetString2(495020)))
                            End If

                            Dim cellItem As New CellDetails
                            cellItem.CellData = App.TextConverter.Normalize(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(21383)))))
                            cellItem.CellRef = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(219197))))
                            cellItem.AccountName = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(218258))))

                            ' No list is created on this path, so the master cell's tag must
                            ' already be an ArrayList when the row arrives.
                            Dim result2 As Integer = App.ListIndexer.Add(DirectCast(App.CellDataAccessor.GetTag(masterCell), ArrayList), cellItem)
                        Else
                            ' Non-accumulating types overwrite the master cell with the raw value.
                            App.CellDataWriter.SetData(masterCell, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(21383)))))
                            Dim textItem As New CellDetails
                            textItem.CellData = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(21383))))
                            textItem.CellRef = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(219197))))
                            textItem.AccountName = App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(detailRow, App.ManifestDataHolder.GetString2(218258))))
                            ' Once the list holds more entries than the threshold, the entry at a
                            ' fixed index is replaced instead of appended. This keeps a text
                            ' cell's detail list from growing with every row.
                            If App.ListCounter.Count(DirectCast(App.CellDataAccessor.GetTag(masterCell), ArrayList)) > App.ManifestKeyHolder.GetInt(408460) Then
                                App.IndexedItemWriter.SetItem(DirectCast(App.CellDataAccessor.GetTag(masterCell), ArrayList), App.ManifestKeyHolder.GetInt(408464), textItem)
                            Else
                                Dim result2 As Integer = App.ListIndexer.Add(DirectCast(App.CellDataAccessor.GetTag(masterCell), ArrayList), textItem)
                            End If
                        End If
                    End If
                Next
            End If

            ' Summary highlighting runs after either layout, including when no rows matched. It is
            ' skipped if anything above threw.
            FillSummaryCells()
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(495059), App.ExceptionFormatter.FormatMessage(ex)))
            App.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Selects summary rows for the current round, _rootElementName and _reportCode, then
    ''' highlights the cells they map to in one of three ways. Which way is used depends on
    ''' _viewMode and whether GroupBox1 is visible. Only ApplyRangeFill changes appearance, and only
    ''' the first way also appends to a cell's tag list.
    ''' </summary>
    Private Sub FillSummaryCells()
        Try
            Dim rows As DataRow() = Nothing

            ' DisplayMode chooses the source table and the round value: AppSettings.Current with
            ' _dataTable, or CurrentRound with _detailTable2. Both filters pass the element name
            ' and report code through ToFilterText.
            If DisplayMode = App.ManifestKeyHolder.GetInt(408472) Then
                rows = App.RowSelector2.Select(_dataTable, App.ArrayJoiner.JoinValues(New String() {App.ManifestDataHolder.GetString2(254073), App.AppSettings.Current, App.ManifestDataHolder.GetString2(495084), App.SessionState.ToFilterText(_rootElementName), App.ManifestDataHolder.GetString2(495135), App.SessionState.ToFilterText(_reportCode), App.ManifestDataHolder.GetString2(46627)}))
            Else
                rows = App.RowSelector2.Select(_detailTable2, App.ArrayJoiner.JoinValues(New String() {App.ManifestDataHolder.GetString2(254073), App.IndexFormatter.ToText(CurrentRound), App.ManifestDataHolder.GetString2(495084), App.SessionState.ToFilterText(_rootElementName), App.ManifestDataHolder.GetString2(495135), App.SessionState.ToFilterText(_reportCode), App.ManifestDataHolder.GetString2(46627)}))
            End If

            For Each row As DataRow In rows
                If _viewMode = App.ManifestKeyHolder.GetInt(408544) Then
                    ' Replaces one separator in the key with another before splitting. After this,
                    ' part one names the column via _cellMap and part two gives the row number.
                    Dim path As String = App.TextConverter.Normalize(App.StringReplacer.Replace(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(135666))), App.ManifestDataHolder.GetString2(59025), App.ManifestDataHolder.GetString2(12799)))
                    Dim parts As String() = App.StringSplitter2.Split(path, New Char() {ChrW(App.ManifestKeyHolder.GetInt(408556))})
                    Dim address As String = App.StringConverter.ToText(App.HashLookup.GetValue(_cellMap, App.StringConverter2.AsString(App.TextNormalizer.Normalize(parts(App.ManifestKeyHolder.GetInt(408560))))))

                    ' CompareString with "" returns zero for an empty address, so only a non-empty
                    ' mapped address goes on.
                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(address)), "", App.ManifestKeyHolder.GetInt(408564) <> 0) <> 0 Then
                        Dim noteCell As Cell = App.AddressedCellReader.GetByAddress(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), address)
                        ' Rebinds noteCell to the same column, at the row number parsed from the
                        ' key.
                        noteCell = App.IndexedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), CInt(App.IntegerConverter.RoundValue(App.NumberConverter.Format(parts(App.ManifestKeyHolder.GetInt(408568))))), App.CellColumnIndexReader.GetColumn(noteCell))
                        ' The note text is the raw key, the first value field and the second value
                        ' field, joined with the same separator between each.
                        Dim noteText As String = App.ArrayJoiner.JoinValues(New String() {App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(135666))), App.ManifestDataHolder.GetString2(495188), App.TextConverter.Normalize(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(42269))))), App.ManifestDataHolder.GetString2(495188), App.TextConverter.Normalize(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(42294)))))})
                        ' Requires the cell's tag to already be an ArrayList, such as one
                        ' FillReportCells attached.
                        Dim result2 As Integer = App.ListIndexer.Add(DirectCast(App.CellDataAccessor.GetTag(noteCell), ArrayList), noteText)
                        ' A one-cell range, with start and end both at noteCell, so ApplyRangeFill
                        ' affects only that cell.
                        Dim noteRange As ReferenceRange = App.SpanRangeResolver.CreateRange(App.SheetRangesReader.GetRangeSource(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.CellAddressor.GetPosition(noteCell), App.CellAddressor.GetPosition(noteCell))
                        ApplyRangeFill(noteRange)
                    End If
                ElseIf Not App.ControlStateChecker.IsVisible(GroupBox1) Then
                    Dim address As String = App.StringConverter.ToText(App.HashLookup.GetValue(_cellMap, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(135666)))))

                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(address)), "", App.ManifestKeyHolder.GetInt(408596) <> 0) <> 0 Then
                        Dim noteCell As Cell = App.AddressedCellReader.GetByAddress(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), address)
                        Dim noteRange As ReferenceRange = App.SpanRangeResolver.CreateRange(App.SheetRangesReader.GetRangeSource(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.CellAddressor.GetPosition(noteCell), App.CellAddressor.GetPosition(noteCell))
                        ApplyRangeFill(noteRange)
                    End If
                Else
                    ' ComboValue is recomputed for every row with the same rule FillReportCells
                    ' uses.
                    If App.StringComparer.CompareString(App.StringConverter2.AsString(AmountText), "", App.ManifestKeyHolder.GetInt(408600) <> 0) <> 0 Then
                        ComboValue = CInt(App.IntegerConverter.RoundValue(App.DoubleConverter.ToDouble(App.ComboSelectedIndexReader.GetText(ComboBox2)) + App.ManifestKeyHolder.GetConstant(408604)))
                    Else
                        ComboValue = CInt(App.IntegerConverter.RoundValue(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.ComboSelectionReader.GetSelectedValue(ComboBox2)))))
                    End If

                    Dim key As String = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(135666)))
                    ' Keys with a separator carry a number before it. Only rows whose number
                    ' equals ComboValue are highlighted, and the text after the separator (plus an
                    ' offset) becomes the _cellMap key.
                    If App.StringMatcher.Contains(key, App.ManifestDataHolder.GetString2(59025)) Then
                        If App.NumberConverter.Format(App.SubstringExtractor.Slice(key, App.ManifestKeyHolder.GetInt(408612), App.IndexFinder.IndexOf(key, App.ManifestDataHolder.GetString2(59025)))) = ComboValue Then
                            key = App.StringSlicer.Substring(key, App.IndexFinder.IndexOf(key, App.ManifestDataHolder.GetString2(59025)) + App.ManifestKeyHolder.GetInt(408616))
                            Dim address As String = App.StringConverter.ToText(App.HashLookup.GetValue(_cellMap, key))

                            If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(address)), "", App.ManifestKeyHolder.GetInt(408620) <> 0) <> 0 Then
                                Dim noteCell As Cell = App.AddressedCellReader.GetByAddress(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), address)
                                Dim noteRange As ReferenceRange = App.SpanRangeResolver.CreateRange(App.SheetRangesReader.GetRangeSource(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.CellAddressor.GetPosition(noteCell), App.CellAddressor.GetPosition(noteCell))
                                ApplyRangeFill(noteRange)
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            App.ErrorLogger.LogException(ex)
            App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(495193), App.ExceptionFormatter.FormatMessage(ex)))
            App.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Writes each node into a column addressed by a fixed letter prefix and the running
    ''' _currentRow2, so nodes go down the sheet one row each with their children filled below them.
    ''' Each node is stored in its cell's tag. Nodes with children get their header text prefixed
    ''' and receive a simulated mouse down.
    ''' </summary>
    Private Sub FillElementRows(ByVal nodes As List(Of ElementNode))
        ' Advances the shared row counter before the first node, so output starts below whatever
        ' was written last.
        _currentRow2 += App.ManifestKeyHolder.GetInt(408628)
        ' Start, end offset and step all come from the manifest. With an empty list the upper
        ' bound falls below the start and the body never runs.
        For i As Integer = App.ManifestKeyHolder.GetInt(408636) To App.NodeCollectionCounter.Count(nodes) - App.ManifestKeyHolder.GetInt(408632) Step App.ManifestKeyHolder.GetInt(408680)
            ' Addresses are built as prefix plus row number with BuildFilter; every cell access in
            ' this loop rebuilds the same address from _currentRow2.
            App.CellDataWriter.SetData(App.AddressedCellReader.GetByAddress(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexBoxer.ToText(_currentRow2))), App.NodeItemReader.ItemAt(nodes, i).DisplayName)
            ' Nodes whose Flag_N2 equals the manifest decimal get the background colour parsed by
            ' SolidColor from GetString2(495226).
            If App.DecimalCompare.Compare(App.NodeItemReader.ItemAt(nodes, i).Flag_N2, New Decimal(CLng(App.ManifestKeyHolder.GetInt(408640)))) = 0 Then
                App.CellStyleBackColorSetter.SetBackColor(App.CellStyleReader.GetStyle(App.AddressedCellReader.GetByAddress(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexBoxer.ToText(_currentRow2)))), New SolidColor(App.ManifestDataHolder.GetString2(495226)))
            End If
            App.CellTagSetter.SetTag(App.AddressedCellReader.GetByAddress(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexBoxer.ToText(_currentRow2))), App.NodeItemReader.ItemAt(nodes, i))

            Dim startRow As Integer = _currentRow2
            Dim headerRow As Integer
            Dim styledCell As Cell
            ' Style selection: an exact name match uses _baseColor, a name containing a second
            ' text uses _borderColor2, and all others are styled with Nothing.
            If App.StringComparer.CompareString(App.NodeItemReader.ItemAt(nodes, i).ElementName, App.ManifestDataHolder.GetString2(105699), App.ManifestKeyHolder.GetInt(408644) <> 0) = 0 Then
                styledCell = App.AddressedCellReader.GetByAddress(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexBoxer.ToText(_currentRow2)))
                StyleCell(styledCell, _baseColor)
            ElseIf App.StringContains.Contains(App.NodeItemReader.ItemAt(nodes, i).ElementName, App.ManifestDataHolder.GetString2(218113)) Then
                styledCell = App.AddressedCellReader.GetByAddress(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexBoxer.ToText(_currentRow2)))
                StyleCell(styledCell, _borderColor2)
            Else
                styledCell = App.AddressedCellReader.GetByAddress(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexBoxer.ToText(_currentRow2)))
                StyleCell(styledCell, Nothing)
            End If

            ' The header index is the address row minus a manifest offset, linking the A1-style
            ' row number to RowHeaders indexing.
            App.RowHeaderFlagSetter.SetVisible(App.HeaderItemReader.GetRow(App.SheetRowHeadersReader.GetRowHeaders(App.GridAccessor.GetWorksheet(ReoGridControl1)), _currentRow2 - App.ManifestKeyHolder.GetInt(408648)), App.ManifestKeyHolder.GetInt(408652) <> 0)
            ' headerRow keeps this node's row, because _currentRow2 moves on as children are
            ' written.
            headerRow = _currentRow2
            _currentRow2 += App.ManifestKeyHolder.GetInt(408656)
            Dim childRows As Integer = FillTreeRows(App.NodeItemReader.ItemAt(nodes, i).ChildNodes)
            If App.NodeCollectionCounter.Count(App.NodeItemReader.ItemAt(nodes, i).ChildNodes) > App.ManifestKeyHolder.GetInt(408660) Then
                ' Only nodes with children get the joined prefix in front of their existing text.
                ' The synthetic mouse down on that cell runs OnCellMouseDown with a button value
                ' cast from the manifest.
                App.CellDataWriter.SetData(App.AddressedCellReader.GetByAddress(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexBoxer.ToText(headerRow))), App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(147983), App.GridCellDataReader.GetValue(App.AddressedCellReader.GetByAddress(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexBoxer.ToText(headerRow))))))
                OnCellMouseDown(Nothing, App.CellMouseArgsFactory.CreateMouseArgs(App.GridAccessor.GetWorksheet(ReoGridControl1), App.AddressedCellReader.GetByAddress(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(43469), App.IndexBoxer.ToText(headerRow))), New unvell.ReoGrid.Graphics.Point(), New unvell.ReoGrid.Graphics.Point(), CType(App.ManifestKeyHolder.GetInt(408664), unvell.ReoGrid.Interaction.MouseButtons), App.ManifestKeyHolder.GetInt(408668)))
            End If
            ' Visibility is set on the node's original row (startRow), not on the rows the
            ' children occupy.
            App.RowVisibilitySetter.SetVisible(App.HeaderItemReader.GetRow(App.SheetRowHeadersReader.GetRowHeaders(App.GridAccessor.GetWorksheet(ReoGridControl1)), startRow - App.ManifestKeyHolder.GetInt(408672)), App.ManifestKeyHolder.GetInt(408676) <> 0)
        Next
    End Sub

    ''' <summary>
    ''' Lays nodes out across the sheet, one column each on a fixed row, with _currentColumn as the
    ''' shared cursor. A node with children is written again by WriteNodeRow when _viewMode matches,
    ''' and its header cell is merged across the columns its subtree used.
    ''' </summary>
    Private Sub FillTopLevelRows(ByVal nodes As List(Of ElementNode))
        Dim depth As Integer = App.ManifestKeyHolder.GetInt(408684)
        ' Resets the row counter so the vertical layout in FillElementRows starts from a known
        ' row.
        _currentRow2 = App.ManifestKeyHolder.GetInt(408688)

        For i As Integer = App.ManifestKeyHolder.GetInt(408696) To App.NodeCollectionCounter.Count(nodes) - App.ManifestKeyHolder.GetInt(408692) Step App.ManifestKeyHolder.GetInt(408764)
            ' Sets the height of the row header indexed by _currentColumn to _rowHeight.
            App.RowSizer.SetHeight(App.RowAccessor.GetHeader(App.RowHeaderProvider.GetRowHeaders(App.GridAccessor.GetWorksheet(ReoGridControl1)), _currentColumn), CUShort(_rowHeight))
            If App.DecimalCompare.Compare(App.NodeItemReader.ItemAt(nodes, i).Flag_N2, New Decimal(CLng(App.ManifestKeyHolder.GetInt(408700)))) = 0 Then
                App.CellStyleBackColorSetter.SetBackColor(App.CellStyleReader.GetStyle(App.IndexedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.ManifestKeyHolder.GetInt(408704), _currentColumn)), New SolidColor(App.ManifestDataHolder.GetString2(495226)))
            End If
            App.CellDataWriter.SetData(App.IndexedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.ManifestKeyHolder.GetInt(408708), _currentColumn), App.NodeItemReader.ItemAt(nodes, i).DisplayName)
            ' Stores the node in the header cell's tag so it can be read back from the cell.
            App.CellTagSetter.SetTag(App.IndexedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.ManifestKeyHolder.GetInt(408712), _currentColumn), App.NodeItemReader.ItemAt(nodes, i))

            Dim firstCell As Cell
            Dim lastCell As Cell
            Dim styledCell As Cell
            If App.StringComparer.CompareString(App.NodeItemReader.ItemAt(nodes, i).ElementName, App.ManifestDataHolder.GetString2(105699), App.ManifestKeyHolder.GetInt(408716) <> 0) = 0 Then
                styledCell = App.IndexedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.ManifestKeyHolder.GetInt(408720), _currentColumn)
                StyleCell(styledCell, _baseColor)
            ElseIf App.StringContains.Contains(App.NodeItemReader.ItemAt(nodes, i).ElementName, App.ManifestDataHolder.GetString2(218113)) Then
                styledCell = App.IndexedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.ManifestKeyHolder.GetInt(408724), _currentColumn)
                StyleCell(styledCell, _borderColor2)
            Else
                styledCell = App.IndexedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.ManifestKeyHolder.GetInt(408728), _currentColumn)
                StyleCell(styledCell, Nothing)
            End If

            ' Header visibility uses the same _currentColumn index as the height set above.
            App.HeaderVisibilitySetter.SetVisible(App.RowAccessor.GetHeader(App.RowHeaderProvider.GetRowHeaders(App.GridAccessor.GetWorksheet(ReoGridControl1)), _currentColumn), App.ManifestKeyHolder.GetInt(408732) <> 0)
            firstCell = App.IndexedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.ManifestKeyHolder.GetInt(408736), _currentColumn)
            ' firstCell is captured before the children are written, so the merge below spans from
            ' this node's column to wherever the cursor stands afterwards.
            Dim childRows As Integer = FillNodeRows(App.NodeItemReader.ItemAt(nodes, i).ChildNodes)
            ' WriteNodeRow runs only for nodes with children and only in the matching _viewMode,
            ' and the extra column it uses moves the cursor one step further.
            If App.NodeCollectionCounter.Count(App.NodeItemReader.ItemAt(nodes, i).ChildNodes) > App.ManifestKeyHolder.GetInt(408740) And _viewMode = App.ManifestKeyHolder.GetInt(408744) Then
                WriteNodeRow(App.NodeItemReader.ItemAt(nodes, i), depth + App.ManifestKeyHolder.GetInt(408748))
                _currentColumn += App.ManifestKeyHolder.GetInt(408752)
            End If
            lastCell = App.IndexedCellReader.GetCell(App.SheetAccessor2.GetCells(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.ManifestKeyHolder.GetInt(408756), _currentColumn)
            ' Merging happens only when the cursor moved. A leaf node leaves firstCell and
            ' lastCell in the same column and stays unmerged.
            If App.CellColumnIndexReader.GetColumn(firstCell) <> App.CellColumnIndexReader.GetColumn(lastCell) Then
                App.RangeMerger.Merge(App.SpanRangeResolver.CreateRange(App.SheetRangesReader.GetRangeSource(App.GridAccessor.GetWorksheet(ReoGridControl1)), App.CellAddressor.GetPosition(firstCell), App.CellAddressor.GetPosition(lastCell)))
                ' Copies the node from firstCell's tag to lastCell, so both ends of the merged
                ' range carry it.
                App.CellTagSetter.SetTag(lastCell, App.ValueUnwrapper.GetObject(App.CellDataAccessor.GetTag(firstCell)))
            End If
            ' Moves the cursor past this node's span for the next sibling.
            _currentColumn += App.ManifestKeyHolder.GetInt(408760)
        Next
    End Sub

End Class
