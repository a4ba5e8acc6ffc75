Imports System.Text

Partial Public Class Frm_Excel
    Inherits Form

    ''' <summary>
    ''' Writes every row collected in dt_SaveData to the remote server, then empties the table and
    ''' reloads. Rows are sent only when the row count is above a threshold read from
    ''' ManifestKeyHolder. Below that threshold the loop is skipped, but the table is still cleared
    ''' and LoadDataTables still runs. Each row costs two server calls: a statement built as plain
    ''' text from two of its columns, then a fixed statement whose values travel in the command's
    ''' parameters.
    ''' </summary>
    Private Sub SaveData()
        Dim Mycmd As OleDbCommand
        Dim miditem As DataRow
        Try
            ' One command object serves the whole batch. Its parameter collection is built once
            ' below, and only the values change from row to row.
            Mycmd = App.CommandFactory.Create()
            If App.RowCounter.Count(App.RowCollectionProvider.GetRows(dt_SaveData)) > App.ManifestKeyHolder.GetInt(217748) Then
                ' The ten parameters are registered once, before the loop, under names from
                ' ManifestDataHolder. Inside the loop each one is found again by that same name
                ' through CommandParameterReader, not through these local variables. A name
                ' changed here must therefore also change in the matching SetValue call. Six are
                ' added with an explicit type and size; four go through AddWithValue with an empty
                ' string.
                Dim ywbs_p As OleDbParameter = App.TypedParameterAdder.AddParameter(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(329971), CType(App.ManifestKeyHolder.GetInt(217752), OleDbType), App.ManifestKeyHolder.GetInt(217756))
                Dim wgcb_p As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(37901), "")
                Dim yufb_p As OleDbParameter = App.TypedParameterAdder.AddParameter(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(330705), CType(App.ManifestKeyHolder.GetInt(217760), OleDbType), App.ManifestKeyHolder.GetInt(217764))
                Dim YcJe_p As OleDbParameter = App.TypedParameterAdder.AddParameter(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(28440), CType(App.ManifestKeyHolder.GetInt(217768), OleDbType), App.ManifestKeyHolder.GetInt(217772))
                Dim qdbs_p As OleDbParameter = App.TypedParameterAdder.AddParameter(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(131109), CType(App.ManifestKeyHolder.GetInt(217776), OleDbType), App.ManifestKeyHolder.GetInt(217780))
                Dim rs As OleDbParameter = App.TypedParameterAdder.AddParameter(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(37937), CType(App.ManifestKeyHolder.GetInt(217784), OleDbType), App.ManifestKeyHolder.GetInt(217788))
                Dim qymc As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(330678), "")
                Dim ywzw_p As OleDbParameter = App.TypedParameterAdder.AddParameter(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(331940), CType(App.ManifestKeyHolder.GetInt(217792), OleDbType), App.ManifestKeyHolder.GetInt(217796))
                Dim yemb_p As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(330230), "")
                Dim dzay_p As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(330742), "")
                ' Rows are handled in the table's order. An exception in any row jumps to the
                ' Catch, so the rows after it are not sent.
                For Each miditem In App.RowCollectionProvider.GetRows(dt_SaveData)
                    ' The first statement for the row is fixed text joined with the row's key
                    ' column (through KeyConverter and SessionState.ToText) and a number column
                    ' formatted through DoubleFormatter. Both of these columns also feed
                    ' parameters of the second statement below.
                    App.CommandTextSetter.SetText(Mycmd, App.FilterBuilder2.Concat(App.ManifestDataHolder.GetString2(367527), App.SessionState.ToText(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(miditem, App.ManifestDataHolder.GetString2(135666)))), App.ManifestDataHolder.GetString2(37681), App.DoubleFormatter.FormatValue(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(miditem, App.ManifestDataHolder.GetString2(45848)))))))
                    ' This call passes Nothing as its last argument, where the parameterised call
                    ' passes a value derived from Mycmd. Its returned count is stored but never
                    ' tested.
                    Dim count As Integer = App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, App.CommandTextReader.GetText(Mycmd), App.AppSettings.LastMessage, Nothing))
                    ' The text is blanked while the parameter values are swapped for the current
                    ' row. The fixed statement is set only after all ten values are in place.
                    App.CommandTextSetter.SetText(Mycmd, "")
                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(329971)), App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(miditem, App.ManifestDataHolder.GetString2(218258))))
                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(37901)), App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(miditem, App.ManifestDataHolder.GetString2(135666))))
                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(330705)), App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(miditem, App.ManifestDataHolder.GetString2(219197))))
                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(28440)), App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(miditem, App.ManifestDataHolder.GetString2(28060))))
                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(131109)), App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(miditem, App.ManifestDataHolder.GetString2(21383)))))
                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(37937)), App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(miditem, App.ManifestDataHolder.GetString2(45848)))))
                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(330678)), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(miditem, App.ManifestDataHolder.GetString2(362122))))
                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(331940)), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(miditem, App.ManifestDataHolder.GetString2(362086))))
                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(330230)), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(miditem, App.ManifestDataHolder.GetString2(351251))))
                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetParameter(App.CommandAccessor.GetParameters(Mycmd), App.ManifestDataHolder.GetString2(330742)), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(miditem, App.ManifestDataHolder.GetString2(362101))))
                    ' The text of the second statement is the same fixed string for every row;
                    ' only the parameter values set above vary.
                    App.CommandTextSetter.SetText(Mycmd, App.ManifestDataHolder.GetString2(362582))
                    ' The message box with AppSettings.LastMessage appears only when neither test
                    ' holds. The affected count must not be above a ManifestKeyHolder constant,
                    ' and the comparison of LastMessage with an empty string must not equal
                    ' another such constant. Or evaluates both sides every time. The dialog result
                    ' is discarded and the loop moves on, so one failed row does not stop the
                    ' batch.
                    If Not (App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, App.CommandTextReader.GetText(Mycmd), App.AppSettings.LastMessage, App.SessionState.ToValue(Mycmd))) > App.ManifestKeyHolder.GetInt(217800) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(217804) <> 0) = App.ManifestKeyHolder.GetInt(217808)) Then
                        Dim msgResult As MsgBoxResult = App.MessageBoxHelper.Show(App.AppSettings.LastMessage, CType(App.ManifestKeyHolder.GetInt(217812), MsgBoxStyle), Nothing)
                    End If
                Next
            End If
            ' The table is emptied both here and in the Catch, so rows are never carried into the
            ' next save, whether or not they reached the server.
            App.DataTableClearer.Clear(App.RowCollectionProvider.GetRows(dt_SaveData))
            Dim conn As OleDbConnection = Nothing
            ' The reload runs only when the loop finishes without an exception; the Catch clears
            ' the table but skips it. conn is passed as Nothing.
            LoadDataTables(conn)
        Catch ex As Exception
            ' Clearing here drops the rows already sent before the failure as well as the rows not
            ' yet sent.
            App.DataTableClearer.Clear(App.RowCollectionProvider.GetRows(dt_SaveData))
            App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(367606), App.ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

    '递归子节点程序
    Private Sub SaveNodes(Noder As AdvancedDataGridView.TreeGridNode, Justreflag As Integer)
        ' Walks the subtree below Noder depth first. For each node it appends rows to dt_SaveData
        ' for the session-table rows that match the node's key, and SaveData later sends those
        ' rows. A node's own rows are added before its children are visited. The Catch encloses
        ' this level's loop, so an exception stops the remaining siblings here. A failure inside a
        ' recursive call is reported by that call, and this level carries on.
        Dim filter As String
        Try
            ' The filter is rebuilt for every child below, so this empty starting value is never
            ' handed to Select.
            filter = ""
            For Each Node As AdvancedDataGridView.TreeGridNode In Noder.Nodes
                Dim filterStart As String = App.ManifestDataHolder.GetString2(12716)
                Dim nodeCells As Object = App.NodeAccessor.GetCells(Node)
                ' The late-bound read of the node's cells uses an argument array whose size and
                ' set entry both come from ManifestKeyHolder. The same read is repeated when the
                ' key column of the new row is filled, so the saved row carries the exact value
                ' the filter was built from.
                Dim indexArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(217816) - 1) {}
                indexArgs(App.ManifestKeyHolder.GetInt(217820)) = App.ManifestKeyHolder.GetInt(217824)
                ' The filter text is a fixed start string, then the node's cell value, a fixed
                ' separator, and AppSettings.DefaultNumberFormat normalised through TextConverter,
                ' all joined into one expression for RowSelector2.Select.
                filter = App.FilterBuilder2.Concat(filterStart, App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(nodeCells, indexArgs, Nothing))), App.ManifestDataHolder.GetString2(19918), App.TextConverter.Normalize(App.AppSettings.DefaultNumberFormat))
                Dim newRow As DataRow
                ' Matches come from a fixed table in _sessionDataSet. When nothing matches, no row
                ' is added for this node, but its children are still visited.
                For Each rowitem As DataRow In App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(_sessionDataSet), App.ManifestDataHolder.GetString2(19943)), filter)
                    ' BoolPairOperator.Combine joins two tests: Justreflag against a constant, and
                    ' whether the node's cell equals an empty string. The ElseIf is reached only
                    ' when that combined result is false and Justreflag equals a second constant.
                    ' A flag matching neither constant therefore copies nothing for this node,
                    ' though the recursion still runs.
                    If App.BoolConverter2.ToBoolean(App.BoolPairOperator.Combine(Justreflag = App.ManifestKeyHolder.GetInt(217832), App.ValueEqualityChecker.AreEqual(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(Node.Cells, App.ManifestKeyHolder.GetInt(217836))), "", App.ManifestKeyHolder.GetInt(217840) <> 0))) Then
                        ' The node's cell is overwritten with the session row's value before the
                        ' copy is made. With several matching rows, the cell ends up holding the
                        ' last row's value.
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(Node.Cells, App.ManifestKeyHolder.GetInt(217844)), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rowitem, App.ManifestDataHolder.GetString2(21383)))))
                        ' The new row has dt_SaveData's columns and is added to the table's rows
                        ' only after all of its fields are set.
                        newRow = App.DataRowFactory.NewRow(dt_SaveData)
                        App.RowValueWriter.SetRowValue(newRow, App.ManifestDataHolder.GetString2(218258), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rowitem, App.ManifestDataHolder.GetString2(218258)))))
                        Dim targetRow As DataRow = newRow
                        Dim keyColumn As String = App.ManifestDataHolder.GetString2(135666)
                        Dim keyCells As Object = App.NodeAccessor.GetCells(Node)
                        Dim keyArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(217848) - 1) {}
                        keyArgs(App.ManifestKeyHolder.GetInt(217852)) = App.ManifestKeyHolder.GetInt(217856)
                        ' The key column comes from the tree node rather than from the session
                        ' row.
                        App.RowValueWriter.SetRowValue(targetRow, keyColumn, App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(keyCells, keyArgs, Nothing))))
                        ' Fields are copied by the same column name through SessionState.Clean.
                        ' Several of these names are the ones SaveData reads back into its
                        ' parameters, so renaming a column here needs the same change there.
                        App.RowValueWriter.SetRowValue(newRow, App.ManifestDataHolder.GetString2(219197), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rowitem, App.ManifestDataHolder.GetString2(219197)))))
                        App.RowValueWriter.SetRowValue(newRow, App.ManifestDataHolder.GetString2(21383), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rowitem, App.ManifestDataHolder.GetString2(21383)))))
                        ' The same DefaultNumberFormat value that went into the filter is stored
                        ' in the row.
                        App.RowValueWriter.SetRowValue(newRow, App.ManifestDataHolder.GetString2(53881), App.AppSettings.DefaultNumberFormat)
                        ' Only this column goes through NumberConverter.Format after Clean.
                        App.RowValueWriter.SetRowValue(newRow, App.ManifestDataHolder.GetString2(362086), App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rowitem, App.ManifestDataHolder.GetString2(362086))))))
                        ' ToStr is used here where the neighbouring fields use Clean.
                        App.RowValueWriter.SetRowValue(newRow, App.ManifestDataHolder.GetString2(351251), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rowitem, App.ManifestDataHolder.GetString2(351251)))))
                        App.RowValueWriter.SetRowValue(newRow, App.ManifestDataHolder.GetString2(362101), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rowitem, App.ManifestDataHolder.GetString2(362101)))))
                        App.RowValueWriter.SetRowValue(newRow, App.ManifestDataHolder.GetString2(362122), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rowitem, App.ManifestDataHolder.GetString2(362122)))))
                        App.DataRowAdder.AddRow(App.RowCollectionProvider.GetRows(dt_SaveData), newRow)
                        ' SyncNodeRows runs once per copied row, after that row has joined
                        ' dt_SaveData.
                        SyncNodeRows(Node)
                    ElseIf Justreflag = App.ManifestKeyHolder.GetInt(217860) Then
                        ' This branch repeats the copy above step for step and differs only in the
                        ' ManifestKeyHolder constants used as indexes. A change to what gets
                        ' copied has to be made in both branches.
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(Node.Cells, App.ManifestKeyHolder.GetInt(217864)), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rowitem, App.ManifestDataHolder.GetString2(21383)))))
                        newRow = App.DataRowFactory.NewRow(dt_SaveData)
                        App.RowValueWriter.SetRowValue(newRow, App.ManifestDataHolder.GetString2(218258), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rowitem, App.ManifestDataHolder.GetString2(218258)))))
                        Dim targetRow As DataRow = newRow
                        Dim keyColumn As String = App.ManifestDataHolder.GetString2(135666)
                        Dim keyCells As Object = App.NodeAccessor.GetCells(Node)
                        Dim keyArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(217868) - 1) {}
                        keyArgs(App.ManifestKeyHolder.GetInt(217872)) = App.ManifestKeyHolder.GetInt(217876)
                        App.RowValueWriter.SetRowValue(targetRow, keyColumn, App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(keyCells, keyArgs, Nothing))))
                        App.RowValueWriter.SetRowValue(newRow, App.ManifestDataHolder.GetString2(219197), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rowitem, App.ManifestDataHolder.GetString2(219197)))))
                        App.RowValueWriter.SetRowValue(newRow, App.ManifestDataHolder.GetString2(21383), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rowitem, App.ManifestDataHolder.GetString2(21383)))))
                        App.RowValueWriter.SetRowValue(newRow, App.ManifestDataHolder.GetString2(53881), App.AppSettings.DefaultNumberFormat)
                        App.RowValueWriter.SetRowValue(newRow, App.ManifestDataHolder.GetString2(362086), App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rowitem, App.ManifestDataHolder.GetString2(362086))))))
                        App.RowValueWriter.SetRowValue(newRow, App.ManifestDataHolder.GetString2(351251), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rowitem, App.ManifestDataHolder.GetString2(351251)))))
                        App.RowValueWriter.SetRowValue(newRow, App.ManifestDataHolder.GetString2(362101), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rowitem, App.ManifestDataHolder.GetString2(362101)))))
                        App.RowValueWriter.SetRowValue(newRow, App.ManifestDataHolder.GetString2(362122), App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(rowitem, App.ManifestDataHolder.GetString2(362122)))))
                        App.DataRowAdder.AddRow(App.RowCollectionProvider.GetRows(dt_SaveData), newRow)
                        SyncNodeRows(Node)
                    End If
                Next
                ' The recursion passes the same Justreflag, so one call on a root covers the whole
                ' subtree beneath it.
                SaveNodes(Node, Justreflag)
            Next
        Catch ex As Exception
            ' The failure is reported and not rethrown, so the caller cannot tell that the walk
            ' stopped early.
            App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(367655), App.ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the taxonomy tree from the export data set. It resets the tree and its lookup
    ''' tables and adds one top-level node per row chosen by a fixed filter. Each node's subtree is
    ''' filled through AddTaxonomyNodes. Then come the follow-up steps: difference message, table
    ''' refresh, optional detail dialog, label text and RefreshView. Each top row has its own Try,
    ''' so one bad row is reported and the rest are still built.
    ''' </summary>
    Private Sub LoadTaxonomy()
        Try
            ' ShowError is called with a fixed message although nothing has failed. The same call
            ' reports progress again after each top row and after the refresh.
            App.SessionState.ShowError(App.ManifestDataHolder.GetString2(367696))
            ResolveColumnIndexes()
            InitializeTables()
            tgv_Taxonomy.Nodes.Clear()
            ' Both hashtables are replaced rather than cleared, so keys recorded during an earlier
            ' load cannot survive into this one.
            _fullPathTable = App.HashtableFactory.Create()
            _expandedNodes = App.HashtableFactory.Create()
            ' _isInitialized is set from one constant now and from another once the tree is built.
            ' The early exit below leaves it at this first value.
            _isInitialized = App.ManifestKeyHolder.GetInt(217884) <> 0
            ' OrElse stops before GetTables is reached when ExportData is Nothing. Leaving here
            ' skips ShowDifferenceMessage, the table refresh and RefreshView, so the cleared tree
            ' stays empty.
            If App.AppSettings.ExportData Is Nothing OrElse App.RowCounter.Count(App.RowCollectionProvider.GetRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)))) = 0 Then
                Exit Sub
            End If
            ' Only rows matching a fixed filter string become top-level nodes. The whole table is
            ' still handed to AddTaxonomyNodes below.
            Dim topRows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(26001))
            For Each miditem As DataRow In topRows
                Try
                    ' A fresh report builder per top row means the log written at the end of this
                    ' iteration holds only what was gathered while this row was built.
                    _logBuilder = App.ReportBuilderFactory.Create()
                    ' The node to fill is fetched from Nodes by an index read from
                    ' ManifestKeyHolder, not through the value Add returned.
                    Dim addedNode As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Add("")
                    Dim Rowaddr As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(217892))
                    Dim id As TreeNode = App.TreeNodeFactory.Create()
                    App.NodeTagSetter.SetTag(Rowaddr, App.ListFactory.CreateStyle())
                    ' A member named by a ManifestDataHolder string is invoked late-bound on the
                    ' node's cells, with one argument: the row's value from a fixed column.
                    Dim rowCells As Object = App.NodeAccessor.GetCells(Rowaddr)
                    Dim memberName As String = App.ManifestDataHolder.GetString2(32923)
                    Dim callArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(217896) - 1) {}
                    Dim sourceRow As DataRow
                    sourceRow = miditem
                    callArgs(App.ManifestKeyHolder.GetInt(217900)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(26016))
                    Dim copyBack As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(217904) - 1) {}
                    copyBack(App.ManifestKeyHolder.GetInt(217908)) = App.ManifestKeyHolder.GetInt(217912) <> 0
                    Dim callResult As Object = App.MemberInvoker.CallMember(rowCells, Nothing, memberName, callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(217916) <> 0)
                    ' When the invoker reports the argument as copied back, the possibly changed
                    ' value is written into the same column of the export row. Building the tree
                    ' can therefore alter the source table.
                    If copyBack(App.ManifestKeyHolder.GetInt(217920)) Then
                        App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(217924)))))
                    End If
                    App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(Rowaddr), App.NodeStyleColorProvider.CreateDefault())
                    ' Setting this cell has its own Try, so a failure is reported and the node is
                    ' still finished.
                    Try
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(Rowaddr.Cells, App.ManifestKeyHolder.GetInt(217928)), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(miditem, App.ManifestDataHolder.GetString2(21130))))
                    Catch ex As Exception
                        App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(367753), App.ExceptionFormatter.FormatMessage(ex)))
                    End Try
                    Rowaddr.ImageIndex = App.ManifestKeyHolder.GetInt(217932)
                    Dim lookupTable As Hashtable = _expandedNodes
                    Dim lookupCells As Object = App.NodeAccessor.GetCells(Rowaddr)
                    Dim lookupArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(217936) - 1) {}
                    lookupArgs(App.ManifestKeyHolder.GetInt(217940)) = App.ManifestKeyHolder.GetInt(217944)
                    ' The node's key cell is looked up in _expandedNodes, and _keyPrefix is stored
                    ' under that key only when the lookup yields Nothing. A key shared by two top
                    ' rows keeps its first entry.
                    If App.HashLookup.GetValue(lookupTable, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(lookupCells, lookupArgs, Nothing))) Is Nothing Then
                        Dim targetTable As Hashtable = _expandedNodes
                        Dim targetCells As Object = App.NodeAccessor.GetCells(Rowaddr)
                        Dim targetArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(217948) - 1) {}
                        targetArgs(App.ManifestKeyHolder.GetInt(217952)) = App.ManifestKeyHolder.GetInt(217956)
                        App.HashAdder.AddEntry(targetTable, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(targetCells, targetArgs, Nothing)), _keyPrefix)
                    End If
                    ' The selected text of WebCombo1 is compared with two fixed strings. Each
                    ' match, and the fallback, calls AddTaxonomyNodes with the same table but a
                    ' different string and constant. Any other selection is handled like the third
                    ' case.
                    If App.StringComparer.CompareString(App.ComboSelection.GetSelectedText(WebCombo1), App.ManifestDataHolder.GetString2(218516), App.ManifestKeyHolder.GetInt(217960) <> 0) = 0 Then
                        AddTaxonomyNodes(miditem, Rowaddr, App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(219258), App.ManifestKeyHolder.GetInt(217964))
                    ElseIf App.StringComparer.CompareString(App.ComboSelection.GetSelectedText(WebCombo1), App.ManifestDataHolder.GetString2(218543), App.ManifestKeyHolder.GetInt(217968) <> 0) = 0 Then
                        AddTaxonomyNodes(miditem, Rowaddr, App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(219287), App.ManifestKeyHolder.GetInt(217972))
                    Else
                        AddTaxonomyNodes(miditem, Rowaddr, App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(219316), App.ManifestKeyHolder.GetInt(217976))
                    End If
                    App.SessionState.ShowError(App.ManifestDataHolder.GetString2(367808))
                    ' The log is written only when its cleaned text differs from a fixed string.
                    ' The path is the application base path joined with a fixed name, and the open
                    ' flag comes from ManifestKeyHolder. Flush runs before Close so the serialized
                    ' text reaches the file.
                    If App.StringComparer.CompareString(App.SessionState.Clean(App.BuilderTextReader.GetText(_logBuilder)), App.ManifestDataHolder.GetString2(45514), App.ManifestKeyHolder.GetInt(217980) <> 0) <> 0 Then
                        Dim logWriter As IO.StreamWriter = App.StreamWriterFactory.OpenWriter(App.FilterBuilder.BuildFilter(App.AppPaths2.GetBasePath(), App.ManifestDataHolder.GetString2(367907)), App.ManifestKeyHolder.GetInt(217984) <> 0)
                        App.ReportWriter.Write(logWriter, App.ReportSerializer.Serialize(_logBuilder))
                        App.WriterFlusher.Flush(logWriter)
                        App.WriterCloser.Close(logWriter)
                    End If
                Catch ex As Exception
                    ' Reporting here and continuing lets the remaining top rows build after one
                    ' fails.
                    App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(367924), App.ExceptionFormatter.FormatMessage(ex)))
                End Try
            Next
            ' The follow-up steps start only after every top row has been attempted.
            ShowDifferenceMessage()
            _isInitialized = App.ManifestKeyHolder.GetInt(217992) <> 0
            ' A node chosen by a constant index is expanded, and the result is unused. If the
            ' fixed filter selected no rows, the tree is empty and this indexing throws. The outer
            ' Catch then reports it, skipping RefreshAllTables and RefreshView.
            Dim expanded As Boolean = tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(217996)).Expand()
            Try
                ' Only this method calls RefreshAllTables; ReloadTaxonomy goes from the expand
                ' straight to the dialog check.
                RefreshAllTables()
                App.SessionState.ShowError(App.ManifestDataHolder.GetString2(367979))
                ' When a second table in the export data set has no rows, Frm_AutoFilDetaill is
                ' shown modally with a start position from ManifestKeyHolder. Its DialogResult is
                ' ignored, and the method continues once the dialog closes.
                If App.RowCounter.Count(App.RowCollectionProvider.GetRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)))) = 0 Then
                    Dim detailForm As New Frm_AutoFilDetaill()
                    App.FormStartPositionSetter.SetStartPosition(detailForm, CType(App.ManifestKeyHolder.GetInt(218000), FormStartPosition))
                    Dim frmResult As DialogResult = App.DialogRunner.ShowDialog(detailForm)
                End If
                ' The label text is a fixed prefix, then AppSettings.ItemCount passed through
                ' SessionState.ToValue, then a fixed suffix.
                Dim strcln As String = App.SessionState.ToValue(App.AppSettings.ItemCount)
                App.LabelTextSetter.SetText(lbl_Monetory, App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(368022), strcln, App.ManifestDataHolder.GetString2(368099)))
            Catch ex As Exception
                ' This inner Catch confines a failure in the refresh, dialog or label step to a
                ' message, so RefreshView still runs.
                App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(368116), App.ExceptionFormatter.FormatMessage(ex)))
            End Try
            RefreshView()
        Catch ex As Exception
            App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(368173), App.ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the tree in the same sequence as LoadTaxonomy, but fills subtrees through
    ''' BuildTreeNodes and skips RefreshAllTables. It shows one progress message after the loop
    ''' instead of one per row. Failures in the cell write and in the dialog-and-label step are
    ''' dropped without any message.
    ''' </summary>
    Private Sub ReloadTaxonomy()
        Try
            ResolveColumnIndexes()
            InitializeTables()
            ' The starting message comes after the column and table setup here, the reverse of
            ' LoadTaxonomy's order.
            App.SessionState.ShowError(App.ManifestDataHolder.GetString2(368226))
            ' The reset matches LoadTaxonomy: the tree is cleared, fresh hashtables are made, and
            ' _isInitialized is set from a constant and left there if the early exit is taken.
            tgv_Taxonomy.Nodes.Clear()
            _fullPathTable = App.HashtableFactory.Create()
            _expandedNodes = App.HashtableFactory.Create()
            _isInitialized = App.ManifestKeyHolder.GetInt(218004) <> 0
            If App.AppSettings.ExportData Is Nothing OrElse App.RowCounter.Count(App.RowCollectionProvider.GetRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)))) = 0 Then
                Exit Sub
            End If
            Dim topRows As DataRow() = App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(26001))
            For Each miditem As DataRow In topRows
                Try
                    _logBuilder = App.ReportBuilderFactory.Create()
                    Dim addedNode As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes.Add("")
                    Dim Rowaddr As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(218012))
                    Dim id As TreeNode = App.TreeNodeFactory.Create()
                    App.NodeTagSetter.SetTag(Rowaddr, App.ListFactory.CreateStyle())
                    Dim rowCells As Object = App.NodeAccessor.GetCells(Rowaddr)
                    Dim memberName As String = App.ManifestDataHolder.GetString2(32923)
                    Dim callArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(218016) - 1) {}
                    Dim sourceRow As DataRow
                    sourceRow = miditem
                    callArgs(App.ManifestKeyHolder.GetInt(218020)) = App.RowFieldReader.GetColumnValue(sourceRow, App.ManifestDataHolder.GetString2(26016))
                    Dim copyBack As Boolean() = New Boolean(App.ManifestKeyHolder.GetInt(218024) - 1) {}
                    copyBack(App.ManifestKeyHolder.GetInt(218028)) = App.ManifestKeyHolder.GetInt(218032) <> 0
                    ' The late-bound call and copy-back into the export row are the same as in
                    ' LoadTaxonomy.
                    Dim callResult As Object = App.MemberInvoker.CallMember(rowCells, Nothing, memberName, callArgs, Nothing, Nothing, copyBack, App.ManifestKeyHolder.GetInt(218036) <> 0)
                    If copyBack(App.ManifestKeyHolder.GetInt(218040)) Then
                        App.RowValueWriter.SetRowValue(sourceRow, App.ManifestDataHolder.GetString2(26016), App.ValueUnwrapper.GetObject(App.ValueUnwrapper.GetObject(callArgs(App.ManifestKeyHolder.GetInt(218044)))))
                    End If
                    App.ChildNodeAdder.AddNode(App.DefaultCellStyleReader.GetDefaultCellStyle(Rowaddr), App.NodeStyleColorProvider.CreateDefault())
                    ' The Catch is empty: if this cell cannot be set, the node keeps no value and
                    ' nothing is reported.
                    Try
                        App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(Rowaddr.Cells, App.ManifestKeyHolder.GetInt(218048)), App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(miditem, App.ManifestDataHolder.GetString2(21130))))
                    Catch ex As Exception
                    End Try
                    Rowaddr.ImageIndex = App.ManifestKeyHolder.GetInt(218052)
                    Dim lookupTable As Hashtable = _expandedNodes
                    Dim lookupCells As Object = App.NodeAccessor.GetCells(Rowaddr)
                    Dim lookupArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(218056) - 1) {}
                    lookupArgs(App.ManifestKeyHolder.GetInt(218060)) = App.ManifestKeyHolder.GetInt(218064)
                    If App.HashLookup.GetValue(lookupTable, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(lookupCells, lookupArgs, Nothing))) Is Nothing Then
                        Dim targetTable As Hashtable = _expandedNodes
                        Dim targetCells As Object = App.NodeAccessor.GetCells(Rowaddr)
                        Dim targetArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(218068) - 1) {}
                        targetArgs(App.ManifestKeyHolder.GetInt(218072)) = App.ManifestKeyHolder.GetInt(218076)
                        App.HashAdder.AddEntry(targetTable, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(targetCells, targetArgs, Nothing)), _keyPrefix)
                    End If
                    ' The same three-way choice on WebCombo1, except that each case hands the
                    ' subtree to BuildTreeNodes.
                    If App.StringComparer.CompareString(App.ComboSelection.GetSelectedText(WebCombo1), App.ManifestDataHolder.GetString2(218516), App.ManifestKeyHolder.GetInt(218080) <> 0) = 0 Then
                        BuildTreeNodes(miditem, Rowaddr, App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(219258), App.ManifestKeyHolder.GetInt(218084))
                    ElseIf App.StringComparer.CompareString(App.ComboSelection.GetSelectedText(WebCombo1), App.ManifestDataHolder.GetString2(218543), App.ManifestKeyHolder.GetInt(218088) <> 0) = 0 Then
                        BuildTreeNodes(miditem, Rowaddr, App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(219287), App.ManifestKeyHolder.GetInt(218092))
                    Else
                        BuildTreeNodes(miditem, Rowaddr, App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.ManifestDataHolder.GetString2(219316), App.ManifestKeyHolder.GetInt(218096))
                    End If
                    ' Per-row log handling matches LoadTaxonomy: the log is written only when the
                    ' cleaned text differs from a fixed string.
                    If App.StringComparer.CompareString(App.SessionState.Clean(App.BuilderTextReader.GetText(_logBuilder)), App.ManifestDataHolder.GetString2(45514), App.ManifestKeyHolder.GetInt(218100) <> 0) <> 0 Then
                        Dim logWriter As IO.StreamWriter = App.StreamWriterFactory.OpenWriter(App.FilterBuilder.BuildFilter(App.AppPaths2.GetBasePath(), App.ManifestDataHolder.GetString2(367907)), App.ManifestKeyHolder.GetInt(218104) <> 0)
                        App.ReportWriter.Write(logWriter, App.ReportSerializer.Serialize(_logBuilder))
                        App.WriterFlusher.Flush(logWriter)
                        App.WriterCloser.Close(logWriter)
                    End If
                Catch ex As Exception
                    ' Failures outside the cell write are still reported per row, and the loop
                    ' continues.
                    App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(367924), App.ExceptionFormatter.FormatMessage(ex)))
                End Try
            Next
            ' A single progress message follows the whole loop, before ShowDifferenceMessage.
            App.SessionState.ShowError(App.ManifestDataHolder.GetString2(368281))
            ShowDifferenceMessage()
            _isInitialized = App.ManifestKeyHolder.GetInt(218112) <> 0
            ' As in LoadTaxonomy, an empty tree makes this indexing throw, which lands in the
            ' outer Catch and skips RefreshView.
            Dim expanded As Boolean = tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(218116)).Expand()
            Try
                ' The dialog check and label update match LoadTaxonomy, but the Catch below is
                ' empty, so a failure here is silent and RefreshView still runs.
                If App.RowCounter.Count(App.RowCollectionProvider.GetRows(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130)))) = 0 Then
                    Dim detailForm As New Frm_AutoFilDetaill()
                    App.FormStartPositionSetter.SetStartPosition(detailForm, CType(App.ManifestKeyHolder.GetInt(218120), FormStartPosition))
                    Dim frmResult As DialogResult = App.DialogRunner.ShowDialog(detailForm)
                End If
                Dim strcln As String = App.SessionState.ToValue(App.AppSettings.ItemCount)
                App.LabelTextSetter.SetText(lbl_Monetory, App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(368022), strcln, App.ManifestDataHolder.GetString2(368099)))
            Catch ex As Exception
            End Try
            RefreshView()
        Catch ex As Exception
            ' The outer failure message uses its own fixed prefix, separate from LoadTaxonomy's.
            App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(368362), App.ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

End Class
