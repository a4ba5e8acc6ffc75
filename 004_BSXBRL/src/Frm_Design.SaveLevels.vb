Imports System.Data.OleDb

Partial Public Class Frm_Design
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For every selected cell in tgv_Taxonomy, this highlights the cell and flips an entry in its
    ''' style. It then writes the style's current value to the database for the ID of the cell's
    ''' row. The row's level decides which statements are used. When _dataSet already holds rows for
    ''' that ID, a statement is built by joining text around the ID and value. Otherwise a stored
    ''' command is sent with the ID and value as parameters. Each cell's statement runs as soon as
    ''' it is built, so cells finished before a failure stay written.
    ''' </summary>
    Private Sub SaveTaxonomyLevelOne()

        ' The remote connection is set up once, before the loop, because every ExecuteNonQueryNew
        ' call below goes through _remoteServer with AppSettings.Connection. The second argument
        ' is ConnectionString and SourcePath joined by FilterBuilder.BuildFilter. The last
        ' argument is a looked-up integer that differs between the three methods here.
        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.SourcePath), AppHelpers.AppPaths2.GetSqlString(), AppHelpers.EnumLookup.GetInt(452644))
        ' Declared outside the Try so the Finally can reach it. If GetSelectedCells or Create
        ' throws, it stays Nothing. TypeOf Nothing Is IDisposable is False, so no dispose is
        ' attempted then.
        Dim cellEnumerator As IEnumerator = Nothing
        Try
            Try
                ' The selection is walked by hand through helper calls instead of For Each. The
                ' Try/Finally below therefore does the enumerator cleanup that For Each would do
                ' by itself.
                cellEnumerator = AppHelpers.EnumeratorFactory2.Create(AppHelpers.SelectedCellsReader.GetSelectedCells(tgv_Taxonomy))
                While AppHelpers.EnumeratorMoveNext.MoveNext(cellEnumerator)
                    ' Each selected cell must be a DataGridViewTextBoxCell. Any other cell type
                    ' raises InvalidCastException here, which ends the loop in the outer Catch and
                    ' leaves the remaining selected cells unprocessed.
                    Dim cell As DataGridViewTextBoxCell = CType(AppHelpers.EnumeratorCurrent.GetCurrent(cellEnumerator), DataGridViewTextBoxCell)
                    ' _command2 is replaced at the start of every pass. The command text and
                    ' parameters set in the branches below are therefore built on the command
                    ' obtained for this cell, not on one left over from the previous cell.
                    _command2 = AppHelpers.CommandFactory.CreateCommand()
                    ' The ID comes from the tree node that owns the cell's row, not from the cell
                    ' itself. If several cells of one row are selected, each of them yields the
                    ' same ID, and that row is written once per selected cell.
                    Dim nodeCells As Object = AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.GetNodeForRow(AppHelpers.CellIndexReader.GetRowIndex(cell)))
                    ' New Object(n - 1) {} creates n elements, so a lookup of 1 would give one
                    ' slot at index 0. The next line fills a looked-up slot, and the array is then
                    ' used as the index arguments for the late-bound read of nodeCells.
                    Dim idArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(452648) - 1) {}
                    idArgs(AppHelpers.EnumLookup.GetInt(452652)) = AppHelpers.EnumLookup.GetInt(452656)
                    ' StringConverter.ToText turns the late-bound result into the ID string. That
                    ' string is used both in the _dataSet filter and in the statement or parameter
                    ' sent to the server.
                    Dim taxonomyId As String = AppHelpers.StringConverter.ToText(AppHelpers.LateIndexReader.InvokeGet(nodeCells, idArgs, Nothing))
                    ' level is taken from the cell through RowIndexer.GetLevel. It is compared
                    ' against looked-up integers below to choose one of three statement pairs.
                    Dim level As Integer = AppHelpers.RowIndexer.GetLevel(cell)
                    Dim cellValue As String = AppHelpers.StringConverter.ToText(AppHelpers.CellValueReader.GetCellValue(cell))
                    ' HighlightCell runs before the style is read, so the comparison below sees
                    ' the style as it stands after highlighting.
                    HighlightCell(cell)
                    ' A cell with no style object skips the toggle. The level branches below still
                    ' run, and each of them calls GetStyle on the cell again to fetch the value to
                    ' save.
                    If AppHelpers.CellAccessor.GetStyle(cell) IsNot Nothing Then
                        Dim style As Object = AppHelpers.CellAccessor.GetStyle(cell)
                        Dim styleArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(452660) - 1) {}
                        styleArgs(AppHelpers.EnumLookup.GetInt(452664)) = AppHelpers.EnumLookup.GetInt(452668)
                        ' The style entry at a looked-up index is compared with a looked-up value
                        ' through ConditionalEqualityChecker.Matches. A match writes one value
                        ' back, anything else writes another. Which write happens depends only on
                        ' what the entry holds when this line runs.
                        If AppHelpers.ConditionalEqualityChecker.Matches(AppHelpers.LateIndexReader.InvokeGet(style, styleArgs, Nothing), AppHelpers.EnumLookup.GetInt(452672), AppHelpers.EnumLookup.GetInt(452676) <> 0) Then
                            Dim targetStyle As Object = AppHelpers.CellAccessor.GetStyle(cell)
                            Dim setArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(452680) - 1) {}
                            setArgs(AppHelpers.EnumLookup.GetInt(452684)) = AppHelpers.EnumLookup.GetInt(452688)
                            setArgs(AppHelpers.EnumLookup.GetInt(452692)) = AppHelpers.EnumLookup.GetInt(452696)
                            ' setArgs has two entries placed at looked-up positions.
                            ' LateIndexSetter.InvokeSet gets them together with two Boolean flags,
                            ' each formed by comparing a looked-up integer with zero.
                            AppHelpers.LateIndexSetter.InvokeSet(targetStyle, setArgs, Nothing, AppHelpers.EnumLookup.GetInt(452700) <> 0, AppHelpers.EnumLookup.GetInt(452704) <> 0)
                        Else
                            Dim otherStyle As Object = AppHelpers.CellAccessor.GetStyle(cell)
                            Dim otherArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(452708) - 1) {}
                            otherArgs(AppHelpers.EnumLookup.GetInt(452712)) = AppHelpers.EnumLookup.GetInt(452716)
                            otherArgs(AppHelpers.EnumLookup.GetInt(452720)) = AppHelpers.EnumLookup.GetInt(452724)
                            ' This mirrors the match branch with its own looked-up positions and
                            ' values. Either way the style is written before any database work
                            ' starts for this cell.
                            AppHelpers.LateIndexSetter.InvokeSet(otherStyle, otherArgs, Nothing, AppHelpers.EnumLookup.GetInt(452728) <> 0, AppHelpers.EnumLookup.GetInt(452732) <> 0)
                        End If
                    End If

                    ' Or in VB evaluates both comparisons. This first branch serves two level
                    ' values, and each ElseIf below serves one. A level matching none of them
                    ' sends nothing to the database, although the highlight and style toggle above
                    ' have already happened.
                    If level = AppHelpers.EnumLookup.GetInt(452736) Or level = AppHelpers.EnumLookup.GetInt(452740) Then
                        ' The table named by a stored string is filtered with the ID placed
                        ' between two stored fragments. A row count above the looked-up threshold
                        ' picks the joined statement; otherwise the parameterized branch below
                        ' runs. The check reads the local _dataSet, not the database, so it
                        ' reflects the data as last loaded into it.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(548112)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(359714), AppHelpers.SessionState.ToStr(taxonomyId), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(452744) Then
                            ' The server and connection are copied to locals, and the statement
                            ' head is read, before the long call below, which uses them as its
                            ' first arguments.
                            Dim server As RemoteClass.RemoteServer = _remoteServer
                            Dim connection As String = AppHelpers.AppSettings.Connection
                            ' updateStart is the stored head of the statement. The joins below
                            ' append, in order, the style value, a stored middle fragment, the ID,
                            ' and the same closing fragment used in the filter above.
                            Dim updateStart As String = AppHelpers.ManifestDataHolder.GetString2(549501)
                            ' The value saved is read from the style after the toggle above. It is
                            ' therefore the entry as it stands after this pass, not what the cell
                            ' held before.
                            Dim valueStyle As Object = AppHelpers.CellAccessor.GetStyle(cell)
                            Dim valueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(452748) - 1) {}
                            valueArgs(AppHelpers.EnumLookup.GetInt(452752)) = AppHelpers.EnumLookup.GetInt(452756)
                            ' The message box appears only when both parts of the Or are false.
                            ' That means the count from IntConverter.ToInteger does not exceed the
                            ' looked-up threshold, and comparing ConnectionStatus with the empty
                            ' string does not give the looked-up result. ConnectionStatus is read
                            ' after the call, so it holds whatever the call left there. If the
                            ' threshold were 0, a returned 1 alone would suppress the message.
                            If Not (AppHelpers.IntConverter.ToInteger(server.ExecuteNonQueryNew(connection, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(updateStart, AppHelpers.SessionState.ToText(AppHelpers.LateIndexReader.InvokeGet(valueStyle, valueArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(548705)), AppHelpers.SessionState.ToStr(taxonomyId)), AppHelpers.ManifestDataHolder.GetString2(12688))), AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(452760) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(452764) <> 0) = AppHelpers.EnumLookup.GetInt(452768)) Then
                                ' The dialog text is ConnectionStatus itself, and its style is a
                                ' looked-up integer cast to MsgBoxStyle. Execution continues to
                                ' the refresh whatever the user clicks.
                                Dim msgResult As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(452772), MsgBoxStyle), Nothing)
                            End If
                            ' RefreshTaxonomyData runs after every cell, inside the loop. Whatever
                            ' it changes is therefore in place before the next selected cell's ID
                            ' is checked against _dataSet.
                            RefreshTaxonomyData()
                        Else
                            ' This branch does not join text around the ID. It sets the stored
                            ' command text on _command2 and carries the ID and value as
                            ' parameters.
                            AppHelpers.CommandTextSetter.SetText(_command2, AppHelpers.ManifestDataHolder.GetString2(549584))
                            ' The ID parameter is added first, under a stored name, and the value
                            ' parameter second. Both sit in _command2's parameter collection,
                            ' which is passed on below through SessionState.GetData.
                            Dim idParameter As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(_command2), AppHelpers.ManifestDataHolder.GetString2(548908), taxonomyId)
                            Dim parameters As OleDbParameterCollection = AppHelpers.CommandAccessor.GetParameters(_command2)
                            Dim valueName As String = AppHelpers.ManifestDataHolder.GetString2(549760)
                            Dim valueStyle As Object = AppHelpers.CellAccessor.GetStyle(cell)
                            Dim valueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(452776) - 1) {}
                            valueArgs(AppHelpers.EnumLookup.GetInt(452780)) = AppHelpers.EnumLookup.GetInt(452784)
                            ' The parameter value goes through ValueUnwrapper.GetObject. The
                            ' joined branch instead turns the same style entry into text with
                            ' SessionState.ToText.
                            Dim valueParameter As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(parameters, valueName, AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(valueStyle, valueArgs, Nothing)))
                            ' _command2 is not executed locally. Only its text, from
                            ' CommandTextReader.GetText, and SessionState.GetData of the command
                            ' are passed to the remote server. The message-box rule is the same as
                            ' in the joined branch.
                            If Not (AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(_command2), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetData(_command2))) > AppHelpers.EnumLookup.GetInt(452788) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(452792) <> 0) = AppHelpers.EnumLookup.GetInt(452796)) Then
                                Dim msgResult As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(452800), MsgBoxStyle), Nothing)
                            End If
                            ' The refresh also happens after the parameterized write, so both
                            ' branches leave the grid in the same state before the next cell.
                            RefreshTaxonomyData()
                        End If
                    ElseIf level = AppHelpers.EnumLookup.GetInt(452804) Then
                        ' This repeats the existence check of the first branch for the next level.
                        ' The levels differ only in the stored statement head, command text and
                        ' value parameter name that follow.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(548112)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(359714), AppHelpers.SessionState.ToStr(taxonomyId), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(452808) Then
                            Dim server As RemoteClass.RemoteServer = _remoteServer
                            Dim connection As String = AppHelpers.AppSettings.Connection
                            ' This stored head belongs to this level. The middle and closing
                            ' fragments and the ID placement match the other levels.
                            Dim updateStart As String = AppHelpers.ManifestDataHolder.GetString2(549797)
                            Dim valueStyle As Object = AppHelpers.CellAccessor.GetStyle(cell)
                            Dim valueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(452812) - 1) {}
                            valueArgs(AppHelpers.EnumLookup.GetInt(452816)) = AppHelpers.EnumLookup.GetInt(452820)
                            If Not (AppHelpers.IntConverter.ToInteger(server.ExecuteNonQueryNew(connection, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(updateStart, AppHelpers.SessionState.ToText(AppHelpers.LateIndexReader.InvokeGet(valueStyle, valueArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(548705)), AppHelpers.SessionState.ToStr(taxonomyId)), AppHelpers.ManifestDataHolder.GetString2(12688))), AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(452824) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(452828) <> 0) = AppHelpers.EnumLookup.GetInt(452832)) Then
                                Dim msgResult As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(452836), MsgBoxStyle), Nothing)
                            End If
                            RefreshTaxonomyData()
                        Else
                            ' The parameterized command for this level: ID first, then the value
                            ' under this level's own stored parameter name.
                            AppHelpers.CommandTextSetter.SetText(_command2, AppHelpers.ManifestDataHolder.GetString2(549874))
                            Dim idParameter As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(_command2), AppHelpers.ManifestDataHolder.GetString2(548908), taxonomyId)
                            Dim parameters As OleDbParameterCollection = AppHelpers.CommandAccessor.GetParameters(_command2)
                            Dim valueName As String = AppHelpers.ManifestDataHolder.GetString2(550038)
                            Dim valueStyle As Object = AppHelpers.CellAccessor.GetStyle(cell)
                            Dim valueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(452840) - 1) {}
                            valueArgs(AppHelpers.EnumLookup.GetInt(452844)) = AppHelpers.EnumLookup.GetInt(452848)
                            Dim valueParameter As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(parameters, valueName, AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(valueStyle, valueArgs, Nothing)))
                            If Not (AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(_command2), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetData(_command2))) > AppHelpers.EnumLookup.GetInt(452852) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(452856) <> 0) = AppHelpers.EnumLookup.GetInt(452860)) Then
                                Dim msgResult As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(452864), MsgBoxStyle), Nothing)
                            End If
                            RefreshTaxonomyData()
                        End If
                    ElseIf level = AppHelpers.EnumLookup.GetInt(452868) Then
                        ' The last level handled by this method. Any level beyond the three tested
                        ' values falls through with no database write.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(548112)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(359714), AppHelpers.SessionState.ToStr(taxonomyId), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(452872) Then
                            Dim server As RemoteClass.RemoteServer = _remoteServer
                            Dim connection As String = AppHelpers.AppSettings.Connection
                            ' The joined statement for this level follows the same order as above:
                            ' head, style value, middle fragment, ID, closing fragment.
                            Dim updateStart As String = AppHelpers.ManifestDataHolder.GetString2(550069)
                            Dim valueStyle As Object = AppHelpers.CellAccessor.GetStyle(cell)
                            Dim valueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(452876) - 1) {}
                            valueArgs(AppHelpers.EnumLookup.GetInt(452880)) = AppHelpers.EnumLookup.GetInt(452884)
                            If Not (AppHelpers.IntConverter.ToInteger(server.ExecuteNonQueryNew(connection, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(updateStart, AppHelpers.SessionState.ToText(AppHelpers.LateIndexReader.InvokeGet(valueStyle, valueArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(548705)), AppHelpers.SessionState.ToStr(taxonomyId)), AppHelpers.ManifestDataHolder.GetString2(12688))), AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(452888) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(452892) <> 0) = AppHelpers.EnumLookup.GetInt(452896)) Then
                                Dim msgResult As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(452900), MsgBoxStyle), Nothing)
                            End If
                            RefreshTaxonomyData()
                        Else
                            ' This level's stored command text. Its parameters are built the same
                            ' way as for the other two levels.
                            AppHelpers.CommandTextSetter.SetText(_command2, AppHelpers.ManifestDataHolder.GetString2(550144))
                            Dim idParameter As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(_command2), AppHelpers.ManifestDataHolder.GetString2(548908), taxonomyId)
                            Dim parameters As OleDbParameterCollection = AppHelpers.CommandAccessor.GetParameters(_command2)
                            Dim valueName As String = AppHelpers.ManifestDataHolder.GetString2(550304)
                            Dim valueStyle As Object = AppHelpers.CellAccessor.GetStyle(cell)
                            Dim valueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(452904) - 1) {}
                            valueArgs(AppHelpers.EnumLookup.GetInt(452908)) = AppHelpers.EnumLookup.GetInt(452912)
                            Dim valueParameter As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(parameters, valueName, AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(valueStyle, valueArgs, Nothing)))
                            If Not (AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(_command2), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetData(_command2))) > AppHelpers.EnumLookup.GetInt(452916) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(452920) <> 0) = AppHelpers.EnumLookup.GetInt(452924)) Then
                                Dim msgResult As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(452928), MsgBoxStyle), Nothing)
                            End If
                            ' Refreshing here completes this cell's work. The next iteration
                            ' obtains a new command before adding parameters.
                            RefreshTaxonomyData()
                        End If
                    End If
                End While
            Finally
                ' This matches For Each cleanup. It runs whether the loop ends normally or throws,
                ' and disposes only when the enumerator implements IDisposable.
                If TypeOf cellEnumerator Is IDisposable Then
                    AppHelpers.ComponentCleaner.DisposeUtil(TryCast(cellEnumerator, IDisposable))
                End If
            End Try
        Catch ex As Exception
            ' Any exception is logged and ErrorHandler.Recover is called. This includes grid
            ' reads, the cast, or a remote call that throws. Statements already executed for
            ' earlier cells stay in effect, and the rest of the selection is skipped.
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try

    End Sub

    ''' <summary>
    ''' This follows the same sequence as SaveTaxonomyLevelOne: connect once, then for each selected
    ''' cell read the ID and level, highlight, toggle the style entry, write by level, and refresh.
    ''' It uses its own looked-up integers and its own stored statement heads, command texts and
    ''' value parameter names. The table name, filter fragments, middle fragment and ID parameter
    ''' name are shared with the other methods.
    ''' </summary>
    Private Sub SaveTaxonomyLevelTwo()

        ' As in the other methods, the connection must be set up before the loop starts. Only the
        ' final looked-up integer differs here.
        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.SourcePath), AppHelpers.AppPaths2.GetSqlString(), AppHelpers.EnumLookup.GetInt(452932))
        Dim cellEnumerator As IEnumerator = Nothing
        Try
            Try
                ' The enumerator is assigned inside the inner Try, so a failure while reading the
                ' selection still reaches the Finally with a Nothing enumerator.
                cellEnumerator = AppHelpers.EnumeratorFactory2.Create(AppHelpers.SelectedCellsReader.GetSelectedCells(tgv_Taxonomy))
                While AppHelpers.EnumeratorMoveNext.MoveNext(cellEnumerator)
                    ' A selected cell of any other type ends the whole pass through the outer
                    ' Catch.
                    Dim cell As DataGridViewTextBoxCell = CType(AppHelpers.EnumeratorCurrent.GetCurrent(cellEnumerator), DataGridViewTextBoxCell)
                    ' Each cell gets its own command from CommandFactory.CreateCommand before any
                    ' parameters are added.
                    _command2 = AppHelpers.CommandFactory.CreateCommand()
                    ' The row's node supplies the ID, so selecting several cells in one row
                    ' repeats the write for that row.
                    Dim nodeCells As Object = AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.GetNodeForRow(AppHelpers.CellIndexReader.GetRowIndex(cell)))
                    Dim idArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(452936) - 1) {}
                    idArgs(AppHelpers.EnumLookup.GetInt(452940)) = AppHelpers.EnumLookup.GetInt(452944)
                    Dim taxonomyId As String = AppHelpers.StringConverter.ToText(AppHelpers.LateIndexReader.InvokeGet(nodeCells, idArgs, Nothing))
                    ' The level drives the branch choice below. Values outside the three tested
                    ' cases give no write.
                    Dim level As Integer = AppHelpers.RowIndexer.GetLevel(cell)
                    Dim cellValue As String = AppHelpers.StringConverter.ToText(AppHelpers.CellValueReader.GetCellValue(cell))
                    ' Highlighting comes before the style comparison, matching the order in
                    ' SaveTaxonomyLevelOne.
                    HighlightCell(cell)
                    If AppHelpers.CellAccessor.GetStyle(cell) IsNot Nothing Then
                        Dim style As Object = AppHelpers.CellAccessor.GetStyle(cell)
                        Dim styleArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(452948) - 1) {}
                        styleArgs(AppHelpers.EnumLookup.GetInt(452952)) = AppHelpers.EnumLookup.GetInt(452956)
                        ' Same toggle as in SaveTaxonomyLevelOne, using this method's own
                        ' looked-up index, comparison value and written values.
                        If AppHelpers.ConditionalEqualityChecker.Matches(AppHelpers.LateIndexReader.InvokeGet(style, styleArgs, Nothing), AppHelpers.EnumLookup.GetInt(452960), AppHelpers.EnumLookup.GetInt(452964) <> 0) Then
                            Dim targetStyle As Object = AppHelpers.CellAccessor.GetStyle(cell)
                            Dim setArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(452968) - 1) {}
                            setArgs(AppHelpers.EnumLookup.GetInt(452972)) = AppHelpers.EnumLookup.GetInt(452976)
                            setArgs(AppHelpers.EnumLookup.GetInt(452980)) = AppHelpers.EnumLookup.GetInt(452984)
                            AppHelpers.LateIndexSetter.InvokeSet(targetStyle, setArgs, Nothing, AppHelpers.EnumLookup.GetInt(452988) <> 0, AppHelpers.EnumLookup.GetInt(452992) <> 0)
                        Else
                            Dim otherStyle As Object = AppHelpers.CellAccessor.GetStyle(cell)
                            Dim otherArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(452996) - 1) {}
                            otherArgs(AppHelpers.EnumLookup.GetInt(453000)) = AppHelpers.EnumLookup.GetInt(453004)
                            otherArgs(AppHelpers.EnumLookup.GetInt(453008)) = AppHelpers.EnumLookup.GetInt(453012)
                            AppHelpers.LateIndexSetter.InvokeSet(otherStyle, otherArgs, Nothing, AppHelpers.EnumLookup.GetInt(453016) <> 0, AppHelpers.EnumLookup.GetInt(453020) <> 0)
                        End If
                    End If

                    ' Both comparisons are evaluated, and either one selects this branch.
                    If level = AppHelpers.EnumLookup.GetInt(453024) Or level = AppHelpers.EnumLookup.GetInt(453028) Then
                        ' The existence check reads the local _dataSet table for this ID. It
                        ' decides between the joined statement and the parameterized command.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(548112)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(359714), AppHelpers.SessionState.ToStr(taxonomyId), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(453032) Then
                            Dim server As RemoteClass.RemoteServer = _remoteServer
                            Dim connection As String = AppHelpers.AppSettings.Connection
                            ' This method's statement head for this level. The rest of the joined
                            ' statement matches the layout used everywhere in this file.
                            Dim updateStart As String = AppHelpers.ManifestDataHolder.GetString2(550333)
                            ' The saved value comes from the style after this pass's toggle.
                            Dim valueStyle As Object = AppHelpers.CellAccessor.GetStyle(cell)
                            Dim valueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(453036) - 1) {}
                            valueArgs(AppHelpers.EnumLookup.GetInt(453040)) = AppHelpers.EnumLookup.GetInt(453044)
                            ' The message box shows only when the count does not exceed the
                            ' threshold and the status comparison misses the looked-up result.
                            If Not (AppHelpers.IntConverter.ToInteger(server.ExecuteNonQueryNew(connection, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(updateStart, AppHelpers.SessionState.ToText(AppHelpers.LateIndexReader.InvokeGet(valueStyle, valueArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(548705)), AppHelpers.SessionState.ToStr(taxonomyId)), AppHelpers.ManifestDataHolder.GetString2(12688))), AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(453048) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(453052) <> 0) = AppHelpers.EnumLookup.GetInt(453056)) Then
                                Dim msgResult As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(453060), MsgBoxStyle), Nothing)
                            End If
                            ' The refresh runs before the next selected cell is examined.
                            RefreshTaxonomyData()
                        Else
                            ' This method's command text for the parameterized write at this
                            ' level.
                            AppHelpers.CommandTextSetter.SetText(_command2, AppHelpers.ManifestDataHolder.GetString2(550422))
                            ' The ID is added before the value, as in every parameterized branch
                            ' of this file.
                            Dim idParameter As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(_command2), AppHelpers.ManifestDataHolder.GetString2(548908), taxonomyId)
                            Dim parameters As OleDbParameterCollection = AppHelpers.CommandAccessor.GetParameters(_command2)
                            Dim valueName As String = AppHelpers.ManifestDataHolder.GetString2(550610)
                            Dim valueStyle As Object = AppHelpers.CellAccessor.GetStyle(cell)
                            Dim valueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(453064) - 1) {}
                            valueArgs(AppHelpers.EnumLookup.GetInt(453068)) = AppHelpers.EnumLookup.GetInt(453072)
                            ' The value parameter is taken from the toggled style entry through
                            ' ValueUnwrapper.GetObject.
                            Dim valueParameter As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(parameters, valueName, AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(valueStyle, valueArgs, Nothing)))
                            ' The command's text and SessionState.GetData of it go to the remote
                            ' server. A low count combined with a status that fails the comparison
                            ' brings up the dialog.
                            If Not (AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(_command2), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetData(_command2))) > AppHelpers.EnumLookup.GetInt(453076) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(453080) <> 0) = AppHelpers.EnumLookup.GetInt(453084)) Then
                                Dim msgResult As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(453088), MsgBoxStyle), Nothing)
                            End If
                            RefreshTaxonomyData()
                        End If
                    ElseIf level = AppHelpers.EnumLookup.GetInt(453092) Then
                        ' Second level branch: same lookup against _dataSet, with this method's
                        ' statements.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(548112)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(359714), AppHelpers.SessionState.ToStr(taxonomyId), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(453096) Then
                            Dim server As RemoteClass.RemoteServer = _remoteServer
                            Dim connection As String = AppHelpers.AppSettings.Connection
                            ' Statement head for this level in this method.
                            Dim updateStart As String = AppHelpers.ManifestDataHolder.GetString2(550653)
                            Dim valueStyle As Object = AppHelpers.CellAccessor.GetStyle(cell)
                            Dim valueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(453100) - 1) {}
                            valueArgs(AppHelpers.EnumLookup.GetInt(453104)) = AppHelpers.EnumLookup.GetInt(453108)
                            ' Same success rule as the other remote calls: either a count above
                            ' the threshold or the expected status comparison suppresses the
                            ' dialog.
                            If Not (AppHelpers.IntConverter.ToInteger(server.ExecuteNonQueryNew(connection, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(updateStart, AppHelpers.SessionState.ToText(AppHelpers.LateIndexReader.InvokeGet(valueStyle, valueArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(548705)), AppHelpers.SessionState.ToStr(taxonomyId)), AppHelpers.ManifestDataHolder.GetString2(12688))), AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(453112) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(453116) <> 0) = AppHelpers.EnumLookup.GetInt(453120)) Then
                                Dim msgResult As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(453124), MsgBoxStyle), Nothing)
                            End If
                            RefreshTaxonomyData()
                        Else
                            ' Stored command text for this level's parameterized write.
                            AppHelpers.CommandTextSetter.SetText(_command2, AppHelpers.ManifestDataHolder.GetString2(550736))
                            Dim idParameter As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(_command2), AppHelpers.ManifestDataHolder.GetString2(548908), taxonomyId)
                            Dim parameters As OleDbParameterCollection = AppHelpers.CommandAccessor.GetParameters(_command2)
                            ' Stored parameter name for the value at this level.
                            Dim valueName As String = AppHelpers.ManifestDataHolder.GetString2(550912)
                            Dim valueStyle As Object = AppHelpers.CellAccessor.GetStyle(cell)
                            Dim valueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(453128) - 1) {}
                            valueArgs(AppHelpers.EnumLookup.GetInt(453132)) = AppHelpers.EnumLookup.GetInt(453136)
                            Dim valueParameter As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(parameters, valueName, AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(valueStyle, valueArgs, Nothing)))
                            ' The command is passed to the server and not executed locally.
                            If Not (AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(_command2), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetData(_command2))) > AppHelpers.EnumLookup.GetInt(453140) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(453144) <> 0) = AppHelpers.EnumLookup.GetInt(453148)) Then
                                Dim msgResult As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(453152), MsgBoxStyle), Nothing)
                            End If
                            RefreshTaxonomyData()
                        End If
                    ElseIf level = AppHelpers.EnumLookup.GetInt(453156) Then
                        ' Third and last level handled here. Other levels skip the database
                        ' entirely.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(548112)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(359714), AppHelpers.SessionState.ToStr(taxonomyId), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(453160) Then
                            Dim server As RemoteClass.RemoteServer = _remoteServer
                            Dim connection As String = AppHelpers.AppSettings.Connection
                            ' Statement head for the last level of this method.
                            Dim updateStart As String = AppHelpers.ManifestDataHolder.GetString2(550949)
                            Dim valueStyle As Object = AppHelpers.CellAccessor.GetStyle(cell)
                            Dim valueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(453164) - 1) {}
                            valueArgs(AppHelpers.EnumLookup.GetInt(453168)) = AppHelpers.EnumLookup.GetInt(453172)
                            ' The joined statement places the ID and value as text between stored
                            ' fragments.
                            If Not (AppHelpers.IntConverter.ToInteger(server.ExecuteNonQueryNew(connection, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(AppHelpers.StringJoiner2.Join(updateStart, AppHelpers.SessionState.ToText(AppHelpers.LateIndexReader.InvokeGet(valueStyle, valueArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(548705)), AppHelpers.SessionState.ToStr(taxonomyId)), AppHelpers.ManifestDataHolder.GetString2(12688))), AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(453176) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(453180) <> 0) = AppHelpers.EnumLookup.GetInt(453184)) Then
                                Dim msgResult As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(453188), MsgBoxStyle), Nothing)
                            End If
                            RefreshTaxonomyData()
                        Else
                            ' Command text for the last level's parameterized write.
                            AppHelpers.CommandTextSetter.SetText(_command2, AppHelpers.ManifestDataHolder.GetString2(551030))
                            Dim idParameter As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(_command2), AppHelpers.ManifestDataHolder.GetString2(548908), taxonomyId)
                            Dim parameters As OleDbParameterCollection = AppHelpers.CommandAccessor.GetParameters(_command2)
                            Dim valueName As String = AppHelpers.ManifestDataHolder.GetString2(551202)
                            Dim valueStyle As Object = AppHelpers.CellAccessor.GetStyle(cell)
                            Dim valueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(453192) - 1) {}
                            valueArgs(AppHelpers.EnumLookup.GetInt(453196)) = AppHelpers.EnumLookup.GetInt(453200)
                            ' The value parameter gets the entry after ValueUnwrapper.GetObject,
                            ' not the text form.
                            Dim valueParameter As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(parameters, valueName, AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(valueStyle, valueArgs, Nothing)))
                            ' The dialog appears on the same combined condition as every other
                            ' write.
                            If Not (AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(_command2), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetData(_command2))) > AppHelpers.EnumLookup.GetInt(453204) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(453208) <> 0) = AppHelpers.EnumLookup.GetInt(453212)) Then
                                Dim msgResult As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(453216), MsgBoxStyle), Nothing)
                            End If
                            RefreshTaxonomyData()
                        End If
                    End If
                End While
            Finally
                ' The enumerator is disposed on every exit from the loop, including exceptions.
                If TypeOf cellEnumerator Is IDisposable Then
                    AppHelpers.ComponentCleaner.DisposeUtil(TryCast(cellEnumerator, IDisposable))
                End If
            End Try
        Catch ex As Exception
            ' The error is logged and Recover is called. Earlier cells' writes are not undone
            ' here.
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try

    End Sub

    ''' <summary>
    ''' This walks the selected cells like the save methods but does not call HighlightCell. When
    ''' the cell has a style, it writes one fixed entry without comparing first. Per level, it
    ''' either sends a statement built around the ID from stored fragments, or a stored command with
    ''' the ID and a looked-up integer as parameters. No value read from the cell or its style
    ''' reaches the database in this method.
    ''' </summary>
    Private Sub DeleteTaxonomyRows()

        ' The connection is set up before the loop, as in the save methods, with this method's own
        ' final integer.
        _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.SourcePath), AppHelpers.AppPaths2.GetSqlString(), AppHelpers.EnumLookup.GetInt(453220))
        Dim cellEnumerator As IEnumerator = Nothing
        Try
            Try
                cellEnumerator = AppHelpers.EnumeratorFactory2.Create(AppHelpers.SelectedCellsReader.GetSelectedCells(tgv_Taxonomy))
                While AppHelpers.EnumeratorMoveNext.MoveNext(cellEnumerator)
                    Dim cell As DataGridViewTextBoxCell = CType(AppHelpers.EnumeratorCurrent.GetCurrent(cellEnumerator), DataGridViewTextBoxCell)
                    ' Each cell gets its own command, so the two parameters added below are the
                    ' only ones on it.
                    _command2 = AppHelpers.CommandFactory.CreateCommand()
                    Dim nodeCells As Object = AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.GetNodeForRow(AppHelpers.CellIndexReader.GetRowIndex(cell)))
                    Dim idArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(453224) - 1) {}
                    idArgs(AppHelpers.EnumLookup.GetInt(453228)) = AppHelpers.EnumLookup.GetInt(453232)
                    ' The ID is read from the row's node, so several selected cells in one row
                    ' each trigger the statement for that row.
                    Dim taxonomyId As String = AppHelpers.StringConverter.ToText(AppHelpers.LateIndexReader.InvokeGet(nodeCells, idArgs, Nothing))
                    Dim level As Integer = AppHelpers.RowIndexer.GetLevel(cell)
                    Dim cellValue As String = AppHelpers.StringConverter.ToText(AppHelpers.CellValueReader.GetCellValue(cell))
                    ' Unlike the save methods there is no comparison. Whenever a style exists, the
                    ' same looked-up value is written at the same looked-up entry, so repeating
                    ' the method leaves that entry unchanged after the first run.
                    If AppHelpers.CellAccessor.GetStyle(cell) IsNot Nothing Then
                        Dim style As Object = AppHelpers.CellAccessor.GetStyle(cell)
                        Dim styleArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(453236) - 1) {}
                        styleArgs(AppHelpers.EnumLookup.GetInt(453240)) = AppHelpers.EnumLookup.GetInt(453244)
                        styleArgs(AppHelpers.EnumLookup.GetInt(453248)) = AppHelpers.EnumLookup.GetInt(453252)
                        ' styleArgs carries two entries at looked-up positions, and InvokeSet gets
                        ' two flags formed by comparing looked-up integers with zero.
                        AppHelpers.LateIndexSetter.InvokeSet(style, styleArgs, Nothing, AppHelpers.EnumLookup.GetInt(453256) <> 0, AppHelpers.EnumLookup.GetInt(453260) <> 0)
                    End If

                    ' Both level comparisons are evaluated. A level outside the three tested cases
                    ' gets only the style write above.
                    If level = AppHelpers.EnumLookup.GetInt(453264) Or level = AppHelpers.EnumLookup.GetInt(453268) Then
                        ' The _dataSet check picks between a statement built around the ID and the
                        ' stored parameterized command.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(548112)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(359714), AppHelpers.SessionState.ToStr(taxonomyId), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(453272) Then
                            ' The whole statement comes from FilterBuilder3.BuildFilter, the
                            ' helper that built the row filter: a stored head, the ID, and the
                            ' shared closing fragment. No cell value is included.
                            If Not (AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(551237), AppHelpers.SessionState.ToStr(taxonomyId), AppHelpers.ManifestDataHolder.GetString2(12688)), AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(453276) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(453280) <> 0) = AppHelpers.EnumLookup.GetInt(453284)) Then
                                Dim msgResult As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(453288), MsgBoxStyle), Nothing)
                            End If
                            ' The refresh follows each cell's statement, so the next cell's
                            ' _dataSet check runs after it.
                            RefreshTaxonomyData()
                        Else
                            ' Stored command text for the parameterized form at this level.
                            AppHelpers.CommandTextSetter.SetText(_command2, AppHelpers.ManifestDataHolder.GetString2(551356))
                            Dim idParameter As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(_command2), AppHelpers.ManifestDataHolder.GetString2(548908), taxonomyId)
                            ' The second parameter is a looked-up integer rather than anything
                            ' read from the cell. Every cell at this level therefore sends the
                            ' same value alongside its own ID.
                            Dim flagParameter As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(_command2), AppHelpers.ManifestDataHolder.GetString2(551532), AppHelpers.EnumLookup.GetInt(453292))
                            ' The command's text and SessionState.GetData of it go to the server.
                            ' The dialog shows on the same combined condition as the save methods.
                            If Not (AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(_command2), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetData(_command2))) > AppHelpers.EnumLookup.GetInt(453296) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(453300) <> 0) = AppHelpers.EnumLookup.GetInt(453304)) Then
                                Dim msgResult As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(453308), MsgBoxStyle), Nothing)
                            End If
                            RefreshTaxonomyData()
                        End If
                    ElseIf level = AppHelpers.EnumLookup.GetInt(453312) Then
                        ' Second level of the delete: same _dataSet check with its own stored
                        ' statements.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(548112)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(359714), AppHelpers.SessionState.ToStr(taxonomyId), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(453316) Then
                            ' This level's statement head is joined around the ID by
                            ' FilterBuilder3.BuildFilter with the shared closing fragment.
                            If Not (AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(551569), AppHelpers.SessionState.ToStr(taxonomyId), AppHelpers.ManifestDataHolder.GetString2(12688)), AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(453320) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(453324) <> 0) = AppHelpers.EnumLookup.GetInt(453328)) Then
                                Dim msgResult As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(453332), MsgBoxStyle), Nothing)
                            End If
                            RefreshTaxonomyData()
                        Else
                            ' Stored command text for this level's parameterized form.
                            AppHelpers.CommandTextSetter.SetText(_command2, AppHelpers.ManifestDataHolder.GetString2(551682))
                            Dim idParameter As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(_command2), AppHelpers.ManifestDataHolder.GetString2(548908), taxonomyId)
                            ' This level adds its own fixed integer under its own stored parameter
                            ' name, after the ID.
                            Dim flagParameter As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(_command2), AppHelpers.ManifestDataHolder.GetString2(551846), AppHelpers.EnumLookup.GetInt(453336))
                            If Not (AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(_command2), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetData(_command2))) > AppHelpers.EnumLookup.GetInt(453340) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(453344) <> 0) = AppHelpers.EnumLookup.GetInt(453348)) Then
                                Dim msgResult As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(453352), MsgBoxStyle), Nothing)
                            End If
                            RefreshTaxonomyData()
                        End If
                    ElseIf level = AppHelpers.EnumLookup.GetInt(453356) Then
                        ' Last level handled by the delete. Any other level sends nothing.
                        If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(548112)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(359714), AppHelpers.SessionState.ToStr(taxonomyId), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(453360) Then
                            ' The statement for this level is built from its stored head around
                            ' the ID.
                            If Not (AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(551877), AppHelpers.SessionState.ToStr(taxonomyId), AppHelpers.ManifestDataHolder.GetString2(12688)), AppHelpers.AppSettings.ConnectionStatus, Nothing)) > AppHelpers.EnumLookup.GetInt(453364) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(453368) <> 0) = AppHelpers.EnumLookup.GetInt(453372)) Then
                                Dim msgResult As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(453376), MsgBoxStyle), Nothing)
                            End If
                            RefreshTaxonomyData()
                        Else
                            ' Stored command text for the last level's parameterized form.
                            AppHelpers.CommandTextSetter.SetText(_command2, AppHelpers.ManifestDataHolder.GetString2(551988))
                            Dim idParameter As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(_command2), AppHelpers.ManifestDataHolder.GetString2(548908), taxonomyId)
                            ' This level's fixed integer is the second parameter, added after the
                            ' ID.
                            Dim flagParameter As OleDbParameter = AppHelpers.ParameterValueAdder.AddWithValue(AppHelpers.CommandAccessor.GetParameters(_command2), AppHelpers.ManifestDataHolder.GetString2(552148), AppHelpers.EnumLookup.GetInt(453380))
                            If Not (AppHelpers.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(_command2), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetData(_command2))) > AppHelpers.EnumLookup.GetInt(453384) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(453388) <> 0) = AppHelpers.EnumLookup.GetInt(453392)) Then
                                Dim msgResult As MsgBoxResult = AppHelpers.MessageBoxHelper.Show(AppHelpers.AppSettings.ConnectionStatus, CType(AppHelpers.EnumLookup.GetInt(453396), MsgBoxStyle), Nothing)
                            End If
                            ' The refresh runs after the last level's write as well, before the
                            ' loop moves on.
                            RefreshTaxonomyData()
                        End If
                    End If
                End While
            Finally
                ' The enumerator is disposed here whether the loop finished or threw.
                If TypeOf cellEnumerator Is IDisposable Then
                    AppHelpers.ComponentCleaner.DisposeUtil(TryCast(cellEnumerator, IDisposable))
                End If
            End Try
        Catch ex As Exception
            ' Failures are logged and passed to ErrorHandler.Recover. Rows handled before the
            ' failure keep the statements already run for them.
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try
    End Sub
End Class
