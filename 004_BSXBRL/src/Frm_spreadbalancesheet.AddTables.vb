' Builds a two-rooted tree in a TreeGrid from remotely loaded data sets and lays that tree out on
' an OWC11 worksheet. AddTables drives the whole process. It loads the data, derives the period
' and mode values, and seeds a row in _dataTable. It then builds both roots through AddChildNodes
' and sets the shared cursor fields _currentRow, _currentColumn and _columnCount before the node
' writers and PopulateSheet run. WriteValueRows and WriteSheetRows walk parent/child rows
' recursively; WriteSheetRows relies on CountDescendants, which accumulates into the shared
' _childCount field and must start from a reset value. FormatRangeStyles applies a fixed sequence
' of late-bound member sets to one range.
Imports AdvancedDataGridView

Partial Public Class Frm_spreadbalancesheet
    Inherits System.Windows.Forms.Form

#Region "Other Functions"
    ''' <summary>
    ''' Loads both data sets, builds the two root nodes with their child trees, sets the layout
    ''' cursors and fills the sheet. The whole body sits in one Try whose Catch shows the error
    ''' message. Any failure stops the build where it is, leaving the grid and sheet partly filled.
    ''' </summary>
    Public Sub AddTables(ByVal id As Integer, ByVal tbname As String, Optional ByVal DispTyp As Integer = -1, Optional ByVal modName As String = "")
        Try
            ' SessionKey holds the incoming table name only long enough to serve as the filter
            ' value for the _periodId lookup; it is overwritten further down with the name read
            ' from the matched row.
            SessionKey = tbname
            App.VisibilitySetter.SetVisible(TreeGrid, App.ManifestKeyHolder.GetInt(316540) <> 0)
            ' The result list and both data sets are newly created on every call, so a repeated
            ' call works on fresh objects rather than adding to the previous call's data.
            _resultList = App.ListFactory.CreateStyle()
            _dataSet = App.DataSetFactory.Create()
            LookupData = App.DataSetFactory.Create()
            _moduleName = modName
            ' Each GetDataSet call is preceded by its own InitialiseConn with a different key
            ' value: LookupData is filled under the first setting and _dataSet under the second.
            ' The third InitialiseConn below leaves _remoteServer configured that way for whatever
            ' runs afterwards.
            _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.AppSettings.ReportFolder, App.AppPaths2.GetPath(), App.ManifestKeyHolder.GetInt(316544))
            _remoteServer.GetDataSet(App.AppSettings.ReportSubtitle, App.ManifestDataHolder.GetString2(440631), App.AppSettings.LastMessage, LookupData, App.ManifestDataHolder.GetString2(308006))
            _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.AppSettings.ReportFolder, App.AppPaths2.GetPath(), App.ManifestKeyHolder.GetInt(316548))
            _remoteServer.GetDataSet(App.AppSettings.ReportSubtitle, App.ManifestDataHolder.GetString2(440684), App.AppSettings.LastMessage, _dataSet, App.ManifestDataHolder.GetString2(36402))
            _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.FilterBuilder3.BuildFilter(App.AppSettings.ReportFileName, App.AppSettings.UserName, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetPath(), App.ManifestKeyHolder.GetInt(316552))
            LoadLookupTable()

            ' Selects the rows of the named table that match a filter built around tbname, takes
            ' one row at a fixed index, and reads a column through Clean, Format and ToInteger
            ' before truncating with Fix. If no row matches, the indexing throws and the outer
            ' Catch ends the whole build here.
            _periodId = CInt(Fix(App.IntegerConverter.ToInteger(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(36402)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(28257), App.SessionState.ToStr(tbname), App.ManifestDataHolder.GetString2(12688)))(App.ManifestKeyHolder.GetInt(316556)), App.ManifestDataHolder.GetString2(75992))))))))

            ' YearMode comes from the row found by _periodId. If BuildFilter returns Nothing, an
            ' empty string is passed to the selection instead.
            YearMode = CInt(Fix(App.IntegerConverter.ToInteger(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(36402)), If(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(230741), App.IndexFormatter.ToText(_periodId)), ""))(App.ManifestKeyHolder.GetInt(316560)), App.ManifestDataHolder.GetString2(19812))))))))

            ' Both branches set the same combo text and differ only in visibility keys. PeriodYear
            ' is assigned only in this branch, so in the other branch it keeps whatever value it
            ' already had.
            If YearMode = App.ManifestKeyHolder.GetInt(316564) Then
                App.VisibilitySetter.SetVisible(cmb_year, App.ManifestKeyHolder.GetInt(316568) <> 0)
                App.VisibilitySetter.SetVisible(Label3, App.ManifestKeyHolder.GetInt(316572) <> 0)
                PeriodYear = App.ManifestKeyHolder.GetInt(316576)
                App.ComboTextAssigner.SetText(cmb_year, App.ManifestDataHolder.GetString2(25800))
            Else
                App.VisibilitySetter.SetVisible(cmb_year, App.ManifestKeyHolder.GetInt(316580) <> 0)
                App.VisibilitySetter.SetVisible(Label3, App.ManifestKeyHolder.GetInt(316584) <> 0)
                App.ComboTextAssigner.SetText(cmb_year, App.ManifestDataHolder.GetString2(25800))
            End If

            Dim firstNode As TreeGridNode
            Dim secondParentId As Integer
            Dim secondNode As TreeGridNode
            Dim coEqDTRow() As DataRow

            ' This inner Try lets a missing or unreadable mode row fall back to a constant
            ' ReportMode instead of aborting the build. In that case _filterText keeps its
            ' previous value, and that value is used when the first root's filter entry is built.
            Try
                coEqDTRow = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(36402)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(230623), App.IndexFormatter.ToText(_periodId)))
                ReportMode = App.ValueTextConverter.ToDouble(App.RowFieldReader.GetColumnValue(coEqDTRow(App.ManifestKeyHolder.GetInt(316588)), App.ManifestDataHolder.GetString2(148082)))
                _filterText = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(coEqDTRow(App.ManifestKeyHolder.GetInt(316592)), App.ManifestDataHolder.GetString2(21113)))
            Catch ex As Exception
                ReportMode = App.ManifestKeyHolder.GetConstant(316596)
            End Try

            ' _dataTable becomes the working table for the first root's children, for
            ' WriteValueRows and for CountDescendants. The second root's children come from a
            ' table in _dataSet instead.
            _dataTable = App.DataTableCopier.AsTable(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(36402)))

            ' Appends one row with an empty item array whose size comes from a key. That seed row
            ' is then filled here and in the block after the layout-mode choice, and the first
            ' root node reads its caption, text and parent id from it.
            App.RowAdder.AddRow(App.RowCollectionProvider.GetRows(_dataTable), New Object(App.ManifestKeyHolder.GetInt(316604) - 1) {})
            App.RowValueWriter.SetRowValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(_dataTable), App.ManifestKeyHolder.GetInt(316608)), App.ManifestDataHolder.GetString2(21130), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableAccess.GetTableAt(App.DataSetAccessor.GetTables(_dataSet), App.ManifestKeyHolder.GetInt(316612)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(28053), App.IndexFormatter.ToText(_periodId)))(App.ManifestKeyHolder.GetInt(316616)), App.ManifestDataHolder.GetString2(21130))))
            ' The name read for _periodId replaces tbname in SessionKey. It drives the substring
            ' tests below and, after one substring is removed and the text normalised, becomes the
            ' label text.
            SessionKey = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableAccess.GetTableAt(App.DataSetAccessor.GetTables(_dataSet), App.ManifestKeyHolder.GetInt(316620)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(28053), App.IndexFormatter.ToText(_periodId)))(App.ManifestKeyHolder.GetInt(316624)), App.ManifestDataHolder.GetString2(21130)))
            App.LabelTextSetter.SetText(lbl_TableName, App.StringReplacer.Replace(App.TextConverter.Normalize(SessionKey), App.ManifestDataHolder.GetString2(75870), ""))

            'Node Creation
            If App.StringMatcher.Contains(SessionKey, App.ManifestDataHolder.GetString2(29899)) Then
                ' The substring tests run in order and only the first match applies. This branch
                ' and the two member branches do not assign LayoutMode here, so LayoutMode keeps
                ' any value set by the called method or before.
                LoadEqPrefs()
            ElseIf App.StringMatcher.Contains(SessionKey, App.ManifestDataHolder.GetString2(30039)) Then
                LayoutMode = App.ManifestKeyHolder.GetInt(316628)
            ElseIf App.StringMatcher.Contains(SessionKey, App.ManifestDataHolder.GetString2(345496)) Then
                LayoutMode = App.ManifestKeyHolder.GetInt(316632)
            ElseIf App.StringMatcher.Contains(SessionKey, App.ManifestDataHolder.GetString2(307034)) Then
                PopulateMemberCombos()
            ElseIf App.StringMatcher.Contains(SessionKey, App.ManifestDataHolder.GetString2(306870)) Then
                LoadMembersFromTable()
            Else
                LayoutMode = App.ManifestKeyHolder.GetInt(316636)
            End If

            ' A DispTyp other than the key value compared here overrides whatever LayoutMode the
            ' substring tests produced, so callers can force a layout.
            If DispTyp <> App.ManifestKeyHolder.GetInt(316640) Then
                LayoutMode = DispTyp
            End If

            ' Writes _periodId into the seed row's id column; the same column is read back as the
            ' parent id when the first root's children are added.
            App.RowValueWriter.SetRowValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(_dataTable), App.ManifestKeyHolder.GetInt(316644)), App.ManifestDataHolder.GetString2(26016), _periodId)
            App.RowValueWriter.SetRowValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(_dataTable), App.ManifestKeyHolder.GetInt(316648)), App.ManifestDataHolder.GetString2(27666), App.ManifestKeyHolder.GetInt(316652))
            App.RowValueWriter.SetRowValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(_dataTable), App.ManifestKeyHolder.GetInt(316656)), App.ManifestDataHolder.GetString2(440614), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableAccess.GetTableAt(App.DataSetAccessor.GetTables(_dataSet), App.ManifestKeyHolder.GetInt(316660)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(28053), App.IndexFormatter.ToText(_periodId)))(App.ManifestKeyHolder.GetInt(316664)), App.ManifestDataHolder.GetString2(440614))))
            App.RowValueWriter.SetRowValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(_dataTable), App.ManifestKeyHolder.GetInt(316668)), App.ManifestDataHolder.GetString2(79519), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableAccess.GetTableAt(App.DataSetAccessor.GetTables(_dataSet), App.ManifestKeyHolder.GetInt(316672)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(28053), App.IndexFormatter.ToText(_periodId)))(App.ManifestKeyHolder.GetInt(316676)), App.ManifestDataHolder.GetString2(79519))))

            Dim fndrows() As DataRow
            ' Collects the rows whose filter matches _periodId, in the order given by the sort
            ' string; that order decides which ids land at the fixed positions read from
            ' _resultList below.
            fndrows = App.RowSelector.SelectRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(36402)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(128367), App.IndexFormatter.ToText(_periodId)), App.ManifestDataHolder.GetString2(128608))

            ' With UseMemberFilter set, a row is kept only when its cleaned name compares equal to
            ' a fixed string. Otherwise a row is kept only when the named table has more than a
            ' threshold number of rows matching that row's id, so rows without enough related rows
            ' are left out.
            For Each dr As DataRow In fndrows
                If UseMemberFilter Then
                    If App.StringComparer.CompareString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(21130)))), App.ManifestDataHolder.GetString2(28077), App.ManifestKeyHolder.GetInt(316684) <> 0) = 0 Then
                        App.ListIndexer.Add(_resultList, App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(26016)))))
                    End If
                ElseIf App.RowSelector.SelectRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(36402)), App.StringConverter.ToText(App.StringJoiner2.Join(App.ManifestDataHolder.GetString2(128367), App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(26016)))), App.ManifestDataHolder.GetString2(128608)).Length > App.ManifestKeyHolder.GetInt(316688) Then
                    App.ListIndexer.Add(_resultList, App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(26016)))))
                End If
            Next

            ' LoadTrailRows receives the ids stored at two fixed positions of _resultList, so it
            ' depends on the selection and filtering above having produced enough entries in the
            ' expected order.
            LoadTrailRows(App.IntConverter.ToInteger(App.IndexedItemReader.GetItem(_resultList, App.ManifestKeyHolder.GetInt(316696))), App.IntConverter.ToInteger(App.IndexedItemReader.GetItem(_resultList, App.ManifestKeyHolder.GetInt(316700))), App.ManifestKeyHolder.GetInt(316704) <> 0)
            ' Clearing first makes the two roots added here the only top-level nodes. Each root is
            ' fetched by counting back from Nodes.Count right after its Add.
            TreeGrid.Nodes.Clear()
            TreeGrid.Nodes.Add("")
            'First Node
            firstNode = TreeGrid.Nodes(TreeGrid.Nodes.Count - App.ManifestKeyHolder.GetInt(316708))
            ' The first cell holds the seed row's caption. Another cell is given a new list, which
            ' then receives the seed row's text value and, for this root only, a filter string
            ' built from the seed row's key and _filterText.
            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(firstNode.Cells, App.ManifestKeyHolder.GetInt(316712)), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(_dataTable), App.ManifestKeyHolder.GetInt(316716)), App.ManifestDataHolder.GetString2(21130))))
            App.CellSetter.Assign(App.CellCollectionAccessor.GetCell(firstNode.Cells, App.ManifestKeyHolder.GetInt(316720)), App.ListFactory.CreateStyle())
            App.ListIndexer.Add(CType(App.CellAccessor.GetValue(App.CellCollectionAccessor.GetCell(firstNode.Cells, App.ManifestKeyHolder.GetInt(316724))), ArrayList), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(_dataTable), App.ManifestKeyHolder.GetInt(316728)), App.ManifestDataHolder.GetString2(79519))))))
            ' The tag is taken from FullPathSpecial before any children exist. UpdateNodePaths
            ' runs only after both trees are complete.
            App.NodeTagSetter.SetTag(firstNode, TreeGrid.FullPathSpecial(firstNode))
            App.ListIndexer.Add(CType(App.CellAccessor.GetValue(App.CellCollectionAccessor.GetCell(firstNode.Cells, App.ManifestKeyHolder.GetInt(316732))), ArrayList), App.SessionState.Clean(App.FilterBuilder.BuildFilter(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(_dataTable), App.ManifestKeyHolder.GetInt(316736)), App.ManifestDataHolder.GetString2(440614))), _filterText)))
            'ChildNodes
            AddChildNodes(firstNode, App.IntConverter.ToInteger(App.RowFieldReader.GetColumnValue(App.DataRowAccessor.GetRow(App.RowCollectionProvider.GetRows(_dataTable), App.ManifestKeyHolder.GetInt(316740)), App.ManifestDataHolder.GetString2(26016))), _dataTable)

            'Second Node
            TreeGrid.Nodes.Add("")
            ' The second root's parent id comes from the two chained lookups in ComputeNodeOffset
            ' rather than from the seed row. Its caption and text are then read from the row
            ' matching that id.
            secondParentId = ComputeNodeOffset()
            secondNode = TreeGrid.Nodes(TreeGrid.Nodes.Count - App.ManifestKeyHolder.GetInt(316744))
            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(secondNode.Cells, App.ManifestKeyHolder.GetInt(316748)), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableAccess.GetTableAt(App.DataSetAccessor.GetTables(_dataSet), App.ManifestKeyHolder.GetInt(316752)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(28053), App.IndexFormatter.ToText(secondParentId)))(App.ManifestKeyHolder.GetInt(316756)), App.ManifestDataHolder.GetString2(21130))))
            App.CellSetter.Assign(App.CellCollectionAccessor.GetCell(secondNode.Cells, App.ManifestKeyHolder.GetInt(316760)), App.ListFactory.CreateStyle())
            App.ListIndexer.Add(CType(App.CellAccessor.GetValue(App.CellCollectionAccessor.GetCell(secondNode.Cells, App.ManifestKeyHolder.GetInt(316764))), ArrayList), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableAccess.GetTableAt(App.DataSetAccessor.GetTables(_dataSet), App.ManifestKeyHolder.GetInt(316768)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(28053), App.IndexFormatter.ToText(secondParentId)))(App.ManifestKeyHolder.GetInt(316772)), App.ManifestDataHolder.GetString2(79519))))))
            App.NodeTagSetter.SetTag(secondNode, TreeGrid.FullPathSpecial(secondNode))
            'ChildNodes
            AddChildNodes(secondNode, secondParentId, App.TableAccess.GetTableAt(App.DataSetAccessor.GetTables(_dataSet), App.ManifestKeyHolder.GetInt(316776)))

            ' Runs once both root trees are complete, so it sees every node under both roots.
            UpdateNodePaths(Nothing)

            ' In this layout, TrackMaxLevel on firstNode finds the deepest Level under it, and the
            ' column cursor moves forward by that depth minus the root's own level. For example, a
            ' deepest level of 4 under a root at level 1 moves the cursor 3 past its reset value,
            ' and StartColumn is that cursor less a fixed offset, as text.
            If LayoutMode = App.ManifestKeyHolder.GetInt(316780) Then
                _currentRow = App.ManifestKeyHolder.GetInt(316784)
                _currentColumn = App.ManifestKeyHolder.GetInt(316788)
                _columnCount = App.ManifestKeyHolder.GetInt(316792)
                TrackMaxLevel(firstNode)
                _currentColumn += _columnCount - firstNode.Level
                StartColumn = App.IndexFormatter.ToText(_currentColumn - App.ManifestKeyHolder.GetInt(316796))
                AddFirstNode(secondNode)
                ' The cursors are reset before the second measurement because TrackMaxLevel only
                ' ever raises _columnCount. The row cursor then advances by the other root's depth
                ' minus its level plus a fixed amount, and EndColumn is derived from _currentRow.
                _currentRow = App.ManifestKeyHolder.GetInt(316800)
                _currentColumn = App.ManifestKeyHolder.GetInt(316804)
                _columnCount = App.ManifestKeyHolder.GetInt(316808)
                TrackMaxLevel(secondNode)
                _currentRow += _columnCount - secondNode.Level + App.ManifestKeyHolder.GetInt(316812)
                EndColumn = App.IndexFormatter.ToText(_currentRow - App.ManifestKeyHolder.GetInt(316816))
                AddSecondNode(firstNode)
            Else
                ' The same measurements run with the roots' roles exchanged: secondNode's depth
                ' sets StartColumn and firstNode's depth sets EndColumn.
                _currentRow = App.ManifestKeyHolder.GetInt(316820)
                _currentColumn = App.ManifestKeyHolder.GetInt(316824)
                _columnCount = App.ManifestKeyHolder.GetInt(316828)
                TrackMaxLevel(secondNode)
                _currentColumn += _columnCount - secondNode.Level
                StartColumn = App.IndexFormatter.ToText(_currentColumn - App.ManifestKeyHolder.GetInt(316832))
                AddFirstNode(firstNode)
                _currentRow = App.ManifestKeyHolder.GetInt(316836)
                _currentColumn = App.ManifestKeyHolder.GetInt(316840)
                _columnCount = App.ManifestKeyHolder.GetInt(316844)
                TrackMaxLevel(firstNode)
                _currentRow += _columnCount - firstNode.Level + App.ManifestKeyHolder.GetInt(316848)
                EndColumn = App.IndexFormatter.ToText(_currentRow - App.ManifestKeyHolder.GetInt(316852))
                AddSecondNode(secondNode)
            End If

            ' The sheet is filled only after both node writers have run with the cursor values set
            ' above.
            PopulateSheet()
        Catch ex As Exception
            ' Only the message is shown and nothing is rethrown, so the caller returns normally
            ' even when the grid and sheet were left partly built.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Recursively raises _columnCount to the largest Level found in the subtree of e, visiting e
    ''' before its children. It never lowers the value, so callers reset _columnCount first, and the
    ''' result is the maximum of that reset value and every level seen.
    ''' </summary>
    Private Sub TrackMaxLevel(ByVal e As TreeGridNode)
        If _columnCount < e.Level Then
            _columnCount = e.Level
        End If
        For Each childnoDe As TreeGridNode In e.Nodes
            TrackMaxLevel(childnoDe)
        Next
    End Sub

    ''' <summary>
    ''' Two chained lookups. A value read from the current period's row becomes the key for a second
    ''' row, whose column 96981 value is returned and used as the second node's parent key. There is
    ''' no Try here, so a missing row raises an index error that AddTables' handler catches and reports.
    ''' </summary>
    Private Function ComputeNodeOffset() As Integer
        Dim ldgValue As Integer
        Dim ldgValue1 As Integer = CInt(Fix(App.IntegerConverter.ToInteger(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableAccess.GetTableAt(App.DataSetAccessor.GetTables(_dataSet), App.ManifestKeyHolder.GetInt(316856)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(28053), App.IndexFormatter.ToText(_periodId)))(App.ManifestKeyHolder.GetInt(316860)), App.ManifestDataHolder.GetString2(128536))))))))
        ldgValue = CInt(Fix(App.IntegerConverter.ToInteger(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableAccess.GetTableAt(App.DataSetAccessor.GetTables(_dataSet), App.ManifestKeyHolder.GetInt(316864)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(440745), App.IndexFormatter.ToText(ldgValue1)))(App.ManifestKeyHolder.GetInt(316868)), App.ManifestDataHolder.GetString2(96981))))))))
        Return ldgValue
    End Function

    ''' <summary>
    ''' Depth-first copy of a parent/child chain into _dataTable. For each row whose filter matches
    ''' e, it adds a new row with that row's id, a caption looked up by the id, and e as the parent
    ''' value. It then recurses using the row's 26016 value, so rows are appended in pre-order.
    ''' </summary>
    Private Sub WriteValueRows(ByVal e As Double)
        Try
            Dim Tnode As DataRow()
            Tnode = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(36402)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(128367), App.DoubleBoxer.ToText(e)))

            For Each drr As DataRow In Tnode
                Dim adNewRow As DataRow = App.DataRowFactory.NewRow(_dataTable)
                App.RowValueWriter.SetRowValue(adNewRow, App.ManifestDataHolder.GetString2(75992), App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(75992)))))
                ' The caption comes from a fixed-index row of the named table matched by this
                ' row's id. When no row matches, the indexing throws and the empty Catch ends this
                ' level's loop, while the callers' loops carry on.
                App.RowValueWriter.SetRowValue(adNewRow, App.ManifestDataHolder.GetString2(128651), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(36402)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(230741), App.DoubleFormatter.Format(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(75992)))))))(App.ManifestKeyHolder.GetInt(316876)), App.ManifestDataHolder.GetString2(128651))))
                App.RowValueWriter.SetRowValue(adNewRow, App.ManifestDataHolder.GetString2(28330), e)
                App.DataRowAdder.Add(App.RowCollectionProvider.GetRows(_dataTable), adNewRow)
                ' Changes are accepted after every single add, so each appended row is already
                ' marked unchanged before the recursive call adds its children.
                App.TableChangesAccepter.AcceptChanges(_dataTable)
                WriteValueRows(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(26016)))))
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds the number of direct children of e in _dataTable to _childCount, then recurses over
    ''' each child's id. The return values of the recursive calls are ignored, because the running
    ''' total lives in the field. Starting from zero, a parent with two children, one of which has
    ''' three children, yields 5.
    ''' </summary>
    Private Function CountDescendants(ByVal e As Integer) As Integer
        _childCount = _childCount + App.RowSelector2.Select(_dataTable, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26326), App.IndexBoxer.ToText(e))).Length
        Dim Tnode As DataRow()
        Tnode = App.RowSelector2.Select(_dataTable, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26326), App.IndexBoxer.ToText(e)))

        For Each drr As DataRow In Tnode
            CountDescendants(CInt(Fix(App.IntegerConverter.ToInteger(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(75992))))))))
        Next
        Return _childCount
    End Function

    ''' <summary>
    ''' Writes each child caption of parent e into the cell at column index rn and sheet row lev
    ''' plus an offset, then recurses one level deeper with the same rn. Because rn is passed ByVal,
    ''' columns used by a child's subtree do not flow back, so the caller's cursor is moved past
    ''' them using the descendant count kept in flref.
    ''' </summary>
    Private Sub WriteSheetRows(ByVal e As Integer, ByVal lev As Integer, ByVal rn As Integer)
        Dim flref As Integer = App.ManifestKeyHolder.GetInt(316892)
        ' A failure ends only the current row, and the loop moves on to the next sibling. Cells
        ' already written stay on the sheet.
        Try
            Dim Tnode As DataRow()
            Tnode = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(36402)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26326), App.IndexBoxer.ToText(e)))
            For Each drr As DataRow In Tnode
                Try
                    ' _childCount is reset here because the recursive call below can run
                    ' CountDescendants, which leaves its total in the field.
                    _childCount = App.ManifestKeyHolder.GetInt(316900)
                    ' With flref at 0 (its value after a failed row, or possibly its starting key
                    ' value), rn moves a fixed step. With any other value except the compared key,
                    ' rn moves by the previous sibling's descendant count. For example, a previous
                    ' sibling with 3 descendants puts this row 3 columns further right.
                    If flref = 0 Then
                        rn = rn + App.ManifestKeyHolder.GetInt(316904)
                    ElseIf flref <> App.ManifestKeyHolder.GetInt(316908) Then
                        rn = rn + flref
                    End If
                    Dim c1 As Integer = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_dataSet), App.ManifestDataHolder.GetString2(36402)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(26326), App.IndexBoxer.ToText(e))).Length

                    Dim sheet As OWC11.Worksheet = App.SheetAccessor.GetWorksheet(ExcelObj)
                    ' The column index rn is turned into a column character and then a letter
                    ' string, which BuildFilter joins with the row number to form the range
                    ' address.
                    Dim columnName As String = App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.ToColumnChar(rn))
                    Dim rowIndex As Integer = lev + App.ManifestKeyHolder.GetInt(316912)
                    App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(sheet, App.FilterBuilder.BuildFilter(columnName, App.IndexBoxer.ToText(rowIndex)), App.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), App.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(128651))))
                    WriteSheetRows(CInt(Fix(App.IntegerConverter.ToInteger(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(96981))))))), lev + App.ManifestKeyHolder.GetInt(316916), rn)
                    _childCount = App.ManifestKeyHolder.GetInt(316900)
                    ' The descendant count is taken after the recursive write, from a freshly
                    ' reset _childCount, and it decides how far the next sibling shifts. It is
                    ' counted in _dataTable, while the rows written here come from the named table
                    ' in _dataSet.
                    flref = CountDescendants(CInt(Fix(App.IntegerConverter.ToInteger(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(drr, App.ManifestDataHolder.GetString2(96981))))))))
                Catch rowEx As Exception
                    ' Resetting flref to 0 after a failed row makes the next sibling advance by
                    ' the fixed step instead of a stale descendant count.
                    flref = 0
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' e is cast to OWC11.Range for the column count and the text read, so a non-range argument
    ''' makes the first cast throw. The empty Catch means the first failing set ends the method, and
    ''' any sets already applied stay in place.
    ''' </summary>
    Private Sub FormatRangeStyles(ByVal e As Object)
        Try
            ' The first two settings are applied only when the range spans no more than a
            ' threshold number of columns. All later settings apply to every range.
            If App.RangeItemCounter.GetCount(App.RangeColumnsGetter.GetColumns(CType(e, OWC11.Range))) <= App.ManifestKeyHolder.GetInt(316924) Then
                Dim target1 As Object = App.MemberInvoker2.InvokeSheetMember(e, Nothing, App.ManifestDataHolder.GetString2(440826), New Object(App.ManifestKeyHolder.GetInt(316928) - 1) {}, Nothing, Nothing, Nothing)
                Dim memberName1 As String = App.ManifestDataHolder.GetString2(440853)
                Dim args1 As Object() = New Object(App.ManifestKeyHolder.GetInt(316932) - 1) {}
                ' The key integer is cast to Microsoft.Office.Interop.Excel.Constants before it is
                ' passed through the late-bound setter to the sub-object fetched by name.
                args1(App.ManifestKeyHolder.GetInt(316936)) = CType(App.ManifestKeyHolder.GetInt(316940), Microsoft.Office.Interop.Excel.Constants)
                App.LateComplexSetter.SetMember(target1, Nothing, memberName1, args1, Nothing, Nothing, App.ManifestKeyHolder.GetInt(316944) <> 0, App.ManifestKeyHolder.GetInt(316948) <> 0)

                Dim target2 As Object = App.MemberInvoker2.InvokeSheetMember(e, Nothing, App.ManifestDataHolder.GetString2(440826), New Object(App.ManifestKeyHolder.GetInt(316952) - 1) {}, Nothing, Nothing, Nothing)
                Dim memberName2 As String = App.ManifestDataHolder.GetString2(440888)
                Dim args2 As Object() = New Object(App.ManifestKeyHolder.GetInt(316956) - 1) {}
                args2(App.ManifestKeyHolder.GetInt(316960)) = CType(App.ManifestKeyHolder.GetInt(316964), Microsoft.Office.Interop.Excel.Constants)
                App.LateComplexSetter.SetMember(target2, Nothing, memberName2, args2, Nothing, Nothing, App.ManifestKeyHolder.GetInt(316968) <> 0, App.ManifestKeyHolder.GetInt(316972) <> 0)
            End If

            ' Each setting follows the same pattern: fetch a sub-object by member name with an
            ' empty argument array, then set a named member on it with an argument array holding
            ' one value from the manifest.
            Dim target3 As Object = App.MemberInvoker2.InvokeSheetMember(e, Nothing, App.ManifestDataHolder.GetString2(69239), New Object(App.ManifestKeyHolder.GetInt(316976) - 1) {}, Nothing, Nothing, Nothing)
            Dim memberName3 As String = App.ManifestDataHolder.GetString2(440927)
            Dim args3 As Object() = New Object(App.ManifestKeyHolder.GetInt(316980) - 1) {}
            args3(App.ManifestKeyHolder.GetInt(316984)) = App.ManifestKeyHolder.GetInt(316988)
            App.LateComplexSetter.SetMember(target3, Nothing, memberName3, args3, Nothing, Nothing, App.ManifestKeyHolder.GetInt(316992) <> 0, App.ManifestKeyHolder.GetInt(316996) <> 0)

            Dim target4 As Object = App.MemberInvoker2.InvokeSheetMember(e, Nothing, App.ManifestDataHolder.GetString2(69239), New Object(App.ManifestKeyHolder.GetInt(317000) - 1) {}, Nothing, Nothing, Nothing)
            Dim memberName4 As String = App.ManifestDataHolder.GetString2(25774)
            Dim args4 As Object() = New Object(App.ManifestKeyHolder.GetInt(317004) - 1) {}
            args4(App.ManifestKeyHolder.GetInt(317008)) = App.ManifestDataHolder.GetString2(25327)
            App.LateComplexSetter.SetMember(target4, Nothing, memberName4, args4, Nothing, Nothing, App.ManifestKeyHolder.GetInt(317012) <> 0, App.ManifestKeyHolder.GetInt(317016) <> 0)

            Dim target5 As Object = App.MemberInvoker2.InvokeSheetMember(e, Nothing, App.ManifestDataHolder.GetString2(297320), New Object(App.ManifestKeyHolder.GetInt(317020) - 1) {}, Nothing, Nothing, Nothing)
            Dim memberName5 As String = App.ManifestDataHolder.GetString2(69248)
            Dim args5 As Object() = New Object(App.ManifestKeyHolder.GetInt(317024) - 1) {}
            args5(App.ManifestKeyHolder.GetInt(317028)) = App.ManifestDataHolder.GetString2(43757)
            App.LateComplexSetter.SetMember(target5, Nothing, memberName5, args5, Nothing, Nothing, App.ManifestKeyHolder.GetInt(317032) <> 0, App.ManifestKeyHolder.GetInt(317036) <> 0)

            ' Unlike the other steps, this one sets a property directly on the range itself
            ' through LateMemberSetter.SetProperty, with no sub-object fetched first.
            Dim target6 As Object = e
            Dim memberName6 As String = App.ManifestDataHolder.GetString2(440936)
            Dim args6 As Object() = New Object(App.ManifestKeyHolder.GetInt(317040) - 1) {}
            args6(App.ManifestKeyHolder.GetInt(317044)) = App.ManifestKeyHolder.GetInt(317048)
            App.LateMemberSetter.SetProperty(target6, Nothing, memberName6, args6, Nothing, Nothing)

            Dim target7 As Object = App.MemberInvoker2.InvokeSheetMember(e, Nothing, App.ManifestDataHolder.GetString2(440955), New Object(App.ManifestKeyHolder.GetInt(317052) - 1) {}, Nothing, Nothing, Nothing)
            Dim memberName7 As String = App.ManifestDataHolder.GetString2(69248)
            Dim args7 As Object() = New Object(App.ManifestKeyHolder.GetInt(317056) - 1) {}
            ' The colour value is built by FromRgb from three key integers and then assigned
            ' through the same late-bound setter as the other settings.
            args7(App.ManifestKeyHolder.GetInt(317060)) = App.ColorFactory4.FromRgb(App.ManifestKeyHolder.GetInt(317064), App.ManifestKeyHolder.GetInt(317068), App.ManifestKeyHolder.GetInt(317072))
            App.LateComplexSetter.SetMember(target7, Nothing, memberName7, args7, Nothing, Nothing, App.ManifestKeyHolder.GetInt(317076) <> 0, App.ManifestKeyHolder.GetInt(317080) <> 0)

            Dim matched As Boolean = App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.StringConverter2.AsString(App.KeyConverter.ToKey(App.RangeValueReader.GetText(CType(e, OWC11.Range), App.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), App.ManifestDataHolder.GetString2(105579))
        Catch ex As Exception
        End Try
    End Sub
#End Region
End Class
