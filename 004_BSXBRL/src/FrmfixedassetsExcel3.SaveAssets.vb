' Saves fixed-asset figures from in-memory data sets to the database through _backupServer.
' SaveAssets first runs two statements, each built around the id list from BuildSelectedIds. It
' then sends every kept column of the Original mapping rows to InsertAssetRow and every kept
' column of the Current mapping rows to UpdateAssetValues, and finishes with WriteAssetSummary.
' BuildSelectedIds sets _firstPeriod, _lastPeriod, _firstPeriodValue and _assetIndex, and
' InsertAssetRow reads _firstPeriod afterwards, so the fields must be set before the insert pass.
' A failed execute shows ConnectionStatus but does not stop the flow.
Imports System.Data.OleDb

Partial Public Class FrmfixedassetsExcel3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selects rows of one _assetData table with a filter built around key, takes one element of
    ''' the result and converts one of its columns to Integer. Every failure falls back to a fixed
    ''' looked-up value: no matching row, an array index past the end, or a value that won't
    ''' convert.
    ''' </summary>
    Private Function QueryIntValue(ByVal key As String) As Integer
        Dim value As Integer
        Try
            value = App.IntConverter.ToInteger(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableAccess.GetTable(App.DataSetAccessor.GetTables(_assetData), App.EnumLookup.GetInt(64040)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(45226), key, App.ManifestDataHolder.GetString2(12688)))(App.EnumLookup.GetInt(64044)), App.ManifestDataHolder.GetString2(26016)))
        Catch ex As Exception
            ' A caller cannot tell this fallback apart from a stored value that happens to equal
            ' it.
            value = App.EnumLookup.GetInt(64048)
        End Try
        Return value
    End Function

    ''' <summary>
    ''' Builds the id list that SaveAssets places into its statements. The list holds one id for
    ''' each row of an _assetDataSet table that falls inside the period range and passes the field
    ''' test. As a side effect it refreshes four shared fields on every call, and SaveAssets calls
    ''' it twice.
    ''' </summary>
    Private Function BuildSelectedIds() As String
        Dim ids As String = ""
        ' These four assignments come before the Try, so the fields are updated even when the row
        ' selection below throws. _firstPeriod and _lastPeriod come from GetAssetField, while the
        ' other two use the same two keys through QueryIntValue.
        _firstPeriod = GetAssetField(App.ManifestDataHolder.GetString2(45243))
        _lastPeriod = GetAssetField(App.ManifestDataHolder.GetString2(45282))
        _firstPeriodValue = QueryIntValue(App.ManifestDataHolder.GetString2(45243))
        _assetIndex = QueryIntValue(App.ManifestDataHolder.GetString2(45282))
        Dim fieldIndex As Integer = GetAssetField(App.ManifestDataHolder.GetString2(45365))
        Try
            Dim assetTable As DataTable = App.TableAccess.GetTable(App.DataSetAccessor.GetTables(_assetDataSet), App.EnumLookup.GetInt(64052))
            ' The array is sized from a lookup and filled in five slots. Fixed text alternates
            ' with the two period values, _lastPeriod before _firstPeriod, and the slots are
            ' joined in order into one filter string.
            Dim filterParts(App.EnumLookup.GetInt(64056) - 1) As String
            filterParts(App.EnumLookup.GetInt(64060)) = App.ManifestDataHolder.GetString2(45430)
            filterParts(App.EnumLookup.GetInt(64064)) = App.IndexFormatter.ToText(_lastPeriod)
            filterParts(App.EnumLookup.GetInt(64068)) = App.ManifestDataHolder.GetString2(45457)
            filterParts(App.EnumLookup.GetInt(64072)) = App.IndexFormatter.ToText(_firstPeriod)
            filterParts(App.EnumLookup.GetInt(64076)) = App.ManifestDataHolder.GetString2(45498)
            Dim matchedRows As DataRow() = App.RowSelector2.Select(assetTable, App.ArrayJoiner.JoinValues(filterParts))
            For Each row As DataRow In matchedRows
                ' A row is skipped when its column text contains the boxed fieldIndex. Every other
                ' row adds its id value to ids.
                If Not App.StringMatcher.Contains(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(45505))), App.IndexBoxer.Box(fieldIndex)) Then
                    ' ids grows by passing the running text, this row's id value and a fixed piece
                    ' to BuildFilter. The ids therefore follow the order of matchedRows.
                    ids = App.FilterBuilder3.BuildFilter(ids, App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(26016))), App.ManifestDataHolder.GetString2(4555))
                End If
            Next
        Catch ex As Exception
            ' Rethrowing without handling hands any selection failure to SaveAssets, whose own
            ' Catch shows the message.
            Throw
        End Try
        ' The suffix is appended even when no row matched. A failure in the query is passed on
        ' to the caller. Callers therefore always get at least this suffix.
        ids = App.FilterBuilder.BuildFilter(ids, App.ManifestDataHolder.GetString2(45514))
        Return ids
    End Function

    ''' <summary>
    ''' Runs the whole save in this order: two id-based statements, then the Original pass into
    ''' InsertAssetRow, then the Current pass into UpdateAssetValues, then the summary. It
    ''' re-initialises the connection before each of the two statements. Any exception inside the
    ''' Try ends the save, and only its message is shown.
    ''' </summary>
    Private Sub SaveAssets()
        ' This first connection set-up sits outside the Try, so a failure here goes to the caller
        ' of SaveAssets instead of being shown as a message.
        _backupServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetDataPath(), App.EnumLookup.GetInt(64088))
        Try
            Dim sql As String
            ' BuildSelectedIds runs here and again for the second statement. Each run re-queries
            ' the rows and resets the four shared period fields.
            sql = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(45526), BuildSelectedIds(), App.ManifestDataHolder.GetString2(43345))
            ' The message appears unless both checks hold: the execute result equals a looked-up
            ' value, and AppSettings.ConnectionStatus, read after the execute, compares to empty
            ' as expected. Either way the save continues.
            If Not App.BoolConverter2.ToBoolean(App.BoolConverter.BothTrue(App.OperatorEqualityComparer.AreEqual(_backupServer.ExecuteNonQueryNew(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, Nothing), App.EnumLookup.GetInt(64092), App.EnumLookup.GetInt(64096) <> 0), App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.EnumLookup.GetInt(64100) <> 0) = App.EnumLookup.GetInt(64104))) Then
                App.MessageDisplayer.Show(App.AppSettings.ConnectionStatus)
            End If
            ' The connection is set up again before the second statement, using the same
            ' connection string and company id but a different last argument.
            _backupServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetDataPath(), App.EnumLookup.GetInt(64108))
            sql = App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(45611), BuildSelectedIds(), App.ManifestDataHolder.GetString2(43345))
            If Not App.BoolConverter2.ToBoolean(App.BoolConverter.BothTrue(App.OperatorEqualityComparer.AreEqual(_backupServer.ExecuteNonQueryNew(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, Nothing), App.EnumLookup.GetInt(64112), App.EnumLookup.GetInt(64116) <> 0), App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.EnumLookup.GetInt(64120) <> 0) = App.EnumLookup.GetInt(64124))) Then
                App.MessageDisplayer.Show(App.AppSettings.ConnectionStatus)
            End If

            ' Takes the rows of a _columnMappings table selected by a filter on
            ' AppSettings.Original. Their kept columns become amounts for InsertAssetRow.
            Dim originalRows As DataRow() = App.RowSelector.SelectRows(App.TableAccess.GetTable(App.DataSetAccessor.GetTables(_columnMappings), App.EnumLookup.GetInt(64128)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(45712), App.AppSettings.Original), App.ManifestDataHolder.GetString2(45729))

            For Each row As DataRow In originalRows
                ' Walks every column of the table that owns the row, including the identifying
                ' columns, which the test below filters out.
                For Each column As DataColumn In App.SchemaReader.GetColumns(App.RowTableReader.GetOwnerTable(row))
                    ' A column is kept only when its name differs from all eight fixed names. The
                    ' operator is And, not AndAlso, so all eight comparisons run every time.
                    ' Example: if a 12-column table holds all eight excluded names, each row
                    ' yields four InsertAssetRow calls.
                    If App.StringComparer.CompareString(App.ColumnName.GetName(column), App.ManifestDataHolder.GetString2(45762), App.EnumLookup.GetInt(64136) <> 0) <> App.EnumLookup.GetInt(64140) And App.StringComparer.CompareString(App.ColumnName.GetName(column), App.ManifestDataHolder.GetString2(45787), App.EnumLookup.GetInt(64144) <> 0) <> App.EnumLookup.GetInt(64148) And App.StringComparer.CompareString(App.ColumnName.GetName(column), App.ManifestDataHolder.GetString2(45816), App.EnumLookup.GetInt(64152) <> 0) <> App.EnumLookup.GetInt(64156) And App.StringComparer.CompareString(App.ColumnName.GetName(column), App.ManifestDataHolder.GetString2(45839), App.EnumLookup.GetInt(64160) <> 0) <> App.EnumLookup.GetInt(64164) And App.StringComparer.CompareString(App.ColumnName.GetName(column), App.ManifestDataHolder.GetString2(45848), App.EnumLookup.GetInt(64168) <> 0) <> App.EnumLookup.GetInt(64172) And App.StringComparer.CompareString(App.ColumnName.GetName(column), App.ManifestDataHolder.GetString2(45859), App.EnumLookup.GetInt(64176) <> 0) <> App.EnumLookup.GetInt(64180) And App.StringComparer.CompareString(App.ColumnName.GetName(column), App.ManifestDataHolder.GetString2(45870), App.EnumLookup.GetInt(64184) <> 0) <> App.EnumLookup.GetInt(64188) And App.StringComparer.CompareString(App.ColumnName.GetName(column), App.ManifestDataHolder.GetString2(45881), App.EnumLookup.GetInt(64192) <> 0) <> App.EnumLookup.GetInt(64196) Then
                        ' Each call receives the kept column's value formatted as a number for the
                        ' amount, the row's 45787 value as the asset code, the column's own name,
                        ' the shared _dbCommand, and the row's 45839 value as the category.
                        InsertAssetRow(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ColumnName.GetName(column))))), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(45787))))), App.StringConverter2.AsString(App.SessionState.Clean(App.ColumnName.GetName(column))), _dbCommand, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(45839)))))
                    End If
                Next
            Next

            ' Runs the same walk over the rows filtered by AppSettings.Current, and sends them to
            ' UpdateAssetValues with the same argument layout.
            Dim currentRows As DataRow() = App.RowSelector.SelectRows(App.TableAccess.GetTable(App.DataSetAccessor.GetTables(_columnMappings), App.EnumLookup.GetInt(64204)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(45712), App.AppSettings.Current), App.ManifestDataHolder.GetString2(45729))
            For Each row As DataRow In currentRows
                For Each column As DataColumn In App.SchemaReader.GetColumns(App.RowTableReader.GetOwnerTable(row))
                    ' This list of excluded names must stay in step with the one in the Original
                    ' pass. Each copy looks up its own comparison flags.
                    If App.StringComparer.CompareString(App.ColumnName.GetName(column), App.ManifestDataHolder.GetString2(45762), App.EnumLookup.GetInt(64212) <> 0) <> App.EnumLookup.GetInt(64216) And App.StringComparer.CompareString(App.ColumnName.GetName(column), App.ManifestDataHolder.GetString2(45787), App.EnumLookup.GetInt(64220) <> 0) <> App.EnumLookup.GetInt(64224) And App.StringComparer.CompareString(App.ColumnName.GetName(column), App.ManifestDataHolder.GetString2(45816), App.EnumLookup.GetInt(64228) <> 0) <> App.EnumLookup.GetInt(64232) And App.StringComparer.CompareString(App.ColumnName.GetName(column), App.ManifestDataHolder.GetString2(45839), App.EnumLookup.GetInt(64236) <> 0) <> App.EnumLookup.GetInt(64240) And App.StringComparer.CompareString(App.ColumnName.GetName(column), App.ManifestDataHolder.GetString2(45848), App.EnumLookup.GetInt(64244) <> 0) <> App.EnumLookup.GetInt(64248) And App.StringComparer.CompareString(App.ColumnName.GetName(column), App.ManifestDataHolder.GetString2(45859), App.EnumLookup.GetInt(64252) <> 0) <> App.EnumLookup.GetInt(64256) And App.StringComparer.CompareString(App.ColumnName.GetName(column), App.ManifestDataHolder.GetString2(45870), App.EnumLookup.GetInt(64260) <> 0) <> App.EnumLookup.GetInt(64264) And App.StringComparer.CompareString(App.ColumnName.GetName(column), App.ManifestDataHolder.GetString2(45881), App.EnumLookup.GetInt(64268) <> 0) <> App.EnumLookup.GetInt(64272) Then
                        UpdateAssetValues(App.NumberConverter.Format(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ColumnName.GetName(column))))), App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(45787))))), App.StringConverter2.AsString(App.SessionState.Clean(App.ColumnName.GetName(column))), _dbCommand, App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(45839)))))
                    End If
                Next
            Next

            ' This is reached only if nothing above threw. Any exception skips the remaining rows
            ' and this summary, and shows its message.
            WriteAssetSummary()
        Catch ex As Exception
            ' The exception is not rethrown, so the caller cannot tell that the save stopped
            ' partway.
            App.MessageDisplayer.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one amount for one asset code, column and category. Nothing happens unless matchKey
    ''' is non-empty after FindAssetValue. A failure on one row skips the remaining matched rows,
    ''' and its message is shown.
    ''' </summary>
    Private Sub InsertAssetRow(ByVal amount As Double, ByVal assetCode As String, ByVal columnName As String, ByRef command As OleDbCommand, ByVal category As String)
        ' flag and matchKey start empty and are passed to FindAssetValue. The branches below read
        ' them afterwards.
        Dim flag As String = ""
        Try
            _backupServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetDataPath(), App.EnumLookup.GetInt(64280))
            Dim sql As String
            Dim matchKey As String = ""
            FindAssetValue(assetCode, columnName, category, matchKey, flag)
            If App.StringComparer.CompareString(App.StringConverter2.AsString(matchKey), "", App.EnumLookup.GetInt(64284) <> 0) <> 0 Then
                ' The filter pairs matchKey with _firstPeriod. _firstPeriod therefore holds
                ' whatever value BuildSelectedIds last gave it, and SaveAssets sets it before the
                ' insert pass.
                Dim matchedRows As DataRow() = App.RowSelector2.Select(App.TableAccess.GetTable(App.DataSetAccessor.GetTables(_assetDataSet), App.EnumLookup.GetInt(64288)), App.FilterBuilder2.BuildFilter(App.ManifestDataHolder.GetString2(45226), matchKey, App.ManifestDataHolder.GetString2(45892), App.IndexFormatter.ToText(_firstPeriod)))
                For Each row As DataRow In matchedRows
                    ' Three cases follow. In the first, flag equals the 45917 text. In the second,
                    ' flag equals the 46394 text or is empty. Any other flag runs no statement,
                    ' though ProcessRecords below still runs.
                    If App.StringComparer.CompareString(flag, App.ManifestDataHolder.GetString2(45917), App.EnumLookup.GetInt(64296) <> 0) = 0 Then
                        ' Inside the first case, the row's 45964 column decides the path. When it
                        ' contains the same 45917 text, the row goes through the updateParts
                        ' statement and _categoryData is reloaded. Otherwise it goes through the
                        ' 46176 and additionParts statements and _additionDataSet is reloaded.
                        If App.StringMatcher.Contains(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(45964))), App.ManifestDataHolder.GetString2(45917)) Then
                            sql = App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(45985), App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(26016))))))
                            _backupServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetDataPath(), App.EnumLookup.GetInt(64300))
                            ' Five parts joined in order: fixed text, this row's id value, fixed
                            ' text, the amount formatted by DoubleFormatter, and fixed text.
                            Dim updateParts(App.EnumLookup.GetInt(64304) - 1) As String
                            updateParts(App.EnumLookup.GetInt(64308)) = App.ManifestDataHolder.GetString2(46066)
                            updateParts(App.EnumLookup.GetInt(64312)) = App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(26016)))))
                            updateParts(App.EnumLookup.GetInt(64316)) = App.ManifestDataHolder.GetString2(43338)
                            updateParts(App.EnumLookup.GetInt(64320)) = App.DoubleFormatter.ToText(amount)
                            updateParts(App.EnumLookup.GetInt(64324)) = App.ManifestDataHolder.GetString2(46171)
                            sql = App.ArrayJoiner.JoinValues(updateParts)

                            If Not App.BoolConverter2.ToBoolean(App.BoolConverter.BothTrue(App.OperatorEqualityComparer.AreEqual(_backupServer.ExecuteNonQueryNew(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, Nothing), App.EnumLookup.GetInt(64328), App.EnumLookup.GetInt(64332) <> 0), App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.EnumLookup.GetInt(64336) <> 0) = App.EnumLookup.GetInt(64340))) Then
                                App.MessageDisplayer.Show(App.AppSettings.ConnectionStatus)
                            End If
                            ' A new DataSet replaces _categoryData before it is filled under the
                            ' 45037 table name, so rows from an earlier load are not kept.
                            _categoryData = App.DataSetFactory.Create()
                            _backupServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetDataPath(), App.EnumLookup.GetInt(64344))

                            sql = App.ManifestDataHolder.GetString2(44984)
                            _backupServer.GetDataSet(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, _categoryData, App.ManifestDataHolder.GetString2(45037))

                        Else
                            ' This statement runs on the connection already open, without a fresh
                            ' set-up.
                            sql = App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(46176), App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(26016))))))
                            If Not App.BoolConverter2.ToBoolean(App.BoolConverter.BothTrue(App.OperatorEqualityComparer.AreEqual(_backupServer.ExecuteNonQueryNew(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, Nothing), App.EnumLookup.GetInt(64348), App.EnumLookup.GetInt(64352) <> 0), App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.EnumLookup.GetInt(64356) <> 0) = App.EnumLookup.GetInt(64360))) Then
                                App.MessageDisplayer.Show(App.AppSettings.ConnectionStatus)
                            End If
                            _backupServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetDataPath(), App.EnumLookup.GetInt(64364))
                            ' Same five-part layout as updateParts: the row's id value and the
                            ' amount placed between fixed texts.
                            Dim additionParts(App.EnumLookup.GetInt(64368) - 1) As String
                            additionParts(App.EnumLookup.GetInt(64372)) = App.ManifestDataHolder.GetString2(46273)
                            additionParts(App.EnumLookup.GetInt(64376)) = App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(26016)))))
                            additionParts(App.EnumLookup.GetInt(64380)) = App.ManifestDataHolder.GetString2(43338)
                            additionParts(App.EnumLookup.GetInt(64384)) = App.DoubleFormatter.ToText(amount)
                            additionParts(App.EnumLookup.GetInt(64388)) = App.ManifestDataHolder.GetString2(46171)
                            sql = App.ArrayJoiner.JoinValues(additionParts)
                            If Not App.BoolConverter2.ToBoolean(App.BoolConverter.BothTrue(App.OperatorEqualityComparer.AreEqual(_backupServer.ExecuteNonQueryNew(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, Nothing), App.EnumLookup.GetInt(64392), App.EnumLookup.GetInt(64396) <> 0), App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.EnumLookup.GetInt(64400) <> 0) = App.EnumLookup.GetInt(64404))) Then
                                App.MessageDisplayer.Show(App.AppSettings.ConnectionStatus)
                            End If
                            ' _additionDataSet is replaced by a new DataSet, then filled from the
                            ' 45062 query under the 45131 table name.
                            _additionDataSet = App.DataSetFactory.Create()
                            _backupServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetDataPath(), App.EnumLookup.GetInt(64408))
                            sql = App.ManifestDataHolder.GetString2(45062)
                            _backupServer.GetDataSet(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, _additionDataSet, App.ManifestDataHolder.GetString2(45131))
                        End If
                    ElseIf App.StringComparer.CompareString(flag, App.ManifestDataHolder.GetString2(46394), App.EnumLookup.GetInt(64412) <> 0) = App.EnumLookup.GetInt(64416) Or App.StringComparer.CompareString(flag, "", App.EnumLookup.GetInt(64420) <> 0) = App.EnumLookup.GetInt(64424) Then

                        ' This is the inverse of the column test in the first case: work is done
                        ' only when the row's 45964 column lacks the 45917 text. It then runs the
                        ' 45985 statement followed by the categoryParts statement, and reloads
                        ' _categoryData.
                        If Not App.StringMatcher.Contains(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(45964))), App.ManifestDataHolder.GetString2(45917)) Then
                            sql = App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(45985), App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(26016))))))
                            ' Executes on the connection set up at the start of the method or by
                            ' the last set-up before it. None is made just for this statement.
                            If Not App.BoolConverter2.ToBoolean(App.BoolConverter.BothTrue(App.OperatorEqualityComparer.AreEqual(_backupServer.ExecuteNonQueryNew(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, Nothing), App.EnumLookup.GetInt(64428), App.EnumLookup.GetInt(64432) <> 0), App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.EnumLookup.GetInt(64436) <> 0) = App.EnumLookup.GetInt(64440))) Then
                                App.MessageDisplayer.Show(App.AppSettings.ConnectionStatus)
                            End If

                            Dim categoryParts(App.EnumLookup.GetInt(64444) - 1) As String
                            categoryParts(App.EnumLookup.GetInt(64448)) = App.ManifestDataHolder.GetString2(46066)
                            categoryParts(App.EnumLookup.GetInt(64452)) = App.DoubleFormatter.ToText(App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(26016)))))
                            categoryParts(App.EnumLookup.GetInt(64456)) = App.ManifestDataHolder.GetString2(43338)
                            categoryParts(App.EnumLookup.GetInt(64460)) = App.DoubleFormatter.ToText(amount)
                            categoryParts(App.EnumLookup.GetInt(64464)) = App.ManifestDataHolder.GetString2(46171)
                            sql = App.ArrayJoiner.JoinValues(categoryParts)

                            ' The connection is set up after the statement text is joined but
                            ' before it is executed.
                            _backupServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetDataPath(), App.EnumLookup.GetInt(64468))

                            If Not App.BoolConverter2.ToBoolean(App.BoolConverter.BothTrue(App.OperatorEqualityComparer.AreEqual(_backupServer.ExecuteNonQueryNew(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, Nothing), App.EnumLookup.GetInt(64472), App.EnumLookup.GetInt(64476) <> 0), App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.EnumLookup.GetInt(64480) <> 0) = App.EnumLookup.GetInt(64484))) Then
                                App.MessageDisplayer.Show(App.AppSettings.ConnectionStatus)
                            End If
                            _categoryData = App.DataSetFactory.Create()
                            _backupServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetDataPath(), App.EnumLookup.GetInt(64488))

                            sql = App.ManifestDataHolder.GetString2(44984)
                            _backupServer.GetDataSet(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, _categoryData, App.ManifestDataHolder.GetString2(45037))
                        End If
                    End If

                    ' Runs once for each matched row whatever the flag, unless assetCode equals
                    ' the 46429 text. It receives the row's 25774 column as text, the command,
                    ' AppSettings.Original as a code, and flag.
                    If App.StringComparer.CompareString(assetCode, App.ManifestDataHolder.GetString2(46429), App.EnumLookup.GetInt(64492) <> 0) <> 0 Then ProcessRecords(App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(25774))), command, App.CodeConverter.ToCode(App.AppSettings.Original), flag)
                Next

            End If
        Catch ex As Exception
            App.MessageDisplayer.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the rows of an _assetDataSet table whose filter is built from index, takes one
    ''' element and returns its 45964 column as text. With no Try, a filter that matches too few
    ''' rows throws to the caller.
    ''' </summary>
    Private Function LookupName(ByVal index As Integer) As String
        Dim name As String = App.StringConverter.ToText(App.RowFieldReader.GetColumnValue(App.RowSelector2.Select(App.TableAccess.GetTable(App.DataSetAccessor.GetTables(_assetDataSet), App.EnumLookup.GetInt(64500)), App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(46450), App.IndexFormatter.ToText(index)))(App.EnumLookup.GetInt(64504)), App.ManifestDataHolder.GetString2(45964)))
        Return name
    End Function
End Class
