Imports System.Data.OleDb
Imports RemoteClass
Imports App

Partial Public Class frm_FixedAssetsExcel
    Inherits Form

    ''' <summary>
    ''' Stores dAmount for every asset row linked to the account key found for sReportingDate,
    ''' sAccountNo and sCategory. Unless sReportingDate equals a fixed value, it then rolls totals
    ''' through ProcessAssetAdjustments. Each row gets two statements: the first is keyed by the row
    ''' id, the second carries the id and dAmount. A failed statement only shows LastMessage, and
    ''' the next statement still runs.
    ''' </summary>
    Private Sub InsertAssetEntry(ByVal dAmount As Double, ByVal sReportingDate As String, ByVal sAccountNo As String, ByRef xCmd As OleDbCommand, ByVal sCategory As String)
        ' Declared before the connection setup so it is in scope for the whole Try. It is handed
        ' to LookupRowValue along with sAccountKey, and its value then steers both the branch
        ' chosen for each row and the mode of the roll-up.
        Dim sCellsInfo As String = ""
        ' This call sits outside the Try, so a failure here skips the handler below and is not
        ' tagged with Err_No.
        BackupServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.GetCode(), ManifestKeyHolder.GetInt(286820))
        ' Reused for every statement and reload query in this method. Each assignment replaces the
        ' whole text, so nothing from one row's statements is carried into the next row.
        Dim sSql As String = ""
        ' Keeps its default unless a matched row has the checked id. It only tags the error passed
        ' to SetError.
        Dim Err_No As Integer
        ' One Try covers the lookup, the row selection, every write and every roll-up call. A
        ' throw at any point jumps straight to the single Catch, and Err_No holds whatever the
        ' earlier id checks left in it.
        Try
            ' Starts empty, so if the lookup leaves it unchanged, the emptiness test below stops
            ' the method before any row is selected.
            Dim sAccountKey As String = ""
            ' sAccountKey and sCellsInfo are expected back from this call. If sAccountKey comes
            ' back empty, nothing is written and no roll-up runs.
            LookupRowValue(sReportingDate, sAccountNo, sCategory, sAccountKey, sCellsInfo)
            ' CompareString returns zero on equality, so "<> 0" here means the key differs from
            ' the empty string. The third argument is a Boolean built from a stored constant and
            ' sets the comparison mode.
            If App.StringComparer.CompareString(StringConverter2.AsString(sAccountKey), "", ManifestKeyHolder.GetInt(286828) <> 0) <> 0 Then
                Dim dtsearch() As DataRow
                ' Only rows for this key and StartRow are written. With no match the loop body
                ' never runs.
                dtsearch = RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(FixedAssetData), ManifestKeyHolder.GetInt(286832)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(45226), sAccountKey, ManifestDataHolder.GetString2(45892), IndexFormatter.ToText(StartRow)))
                ' The first index and the step come from stored constants. The upper bound is
                ' Length - 1, so no index past the end of dtsearch is read.
                For iRowsCount As Integer = ManifestKeyHolder.GetInt(286836) To dtsearch.Length - 1 Step ManifestKeyHolder.GetInt(287088)
                    Dim dRow_Loop As DataRow = dtsearch(iRowsCount)
                    ' sCellsInfo picks the path. When it equals the marker, rows whose key
                    ' contains the marker take the ReportData path and all other rows take the
                    ' TemplateData path.
                    If App.StringComparer.CompareString(sCellsInfo, ManifestDataHolder.GetString2(45917), ManifestKeyHolder.GetInt(286840) <> 0) = 0 Then
                        ' Only the key column decides the branch. The id column read below appears
                        ' only in the statement text and the Err_No check.
                        If StringMatcher.Contains(KeyConverter.ToKey(RowFieldReader.GetColumnValue(dRow_Loop, ManifestDataHolder.GetString2(45964))), ManifestDataHolder.GetString2(45917)) Then
                            ' The id is converted to Double and compared with a stored constant.
                            ' On a match, Err_No takes a stored code. Err_No is never reset, so
                            ' after one match the code stays set for all later rows and is passed
                            ' on if any later step throws.
                            If DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dRow_Loop, ManifestDataHolder.GetString2(26016)))) = ManifestKeyHolder.GetConstant(286844) Then
                                Err_No = ManifestKeyHolder.GetInt(286852)
                            End If
                            ' First statement, keyed by the row id. Its outcome does not stop the
                            ' second one.
                            sSql = FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(45985), DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dRow_Loop, ManifestDataHolder.GetString2(26016))))))
                            ' The return of ExecuteNonQueryNew, compared with a stored value, and
                            ' a test of whether LastMessage is empty are merged by
                            ' BoolConverter.Combine. Only a False result shows LastMessage.
                            ' LastMessage is passed into the call, so the call can set it before
                            ' it is read here.
                            If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.ObjectEquals(BackupServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, sSql, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(286856), ManifestKeyHolder.GetInt(286860) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(286864) <> 0) = ManifestKeyHolder.GetInt(286868))) Then
                                MessageDisplayer.Show(AppSettings.LastMessage)
                            End If
                            ' The connection is set up again between the two statements of a row.
                            ' Each such call in this file passes its own stored constant as the
                            ' last argument.
                            BackupServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.GetCode(), ManifestKeyHolder.GetInt(286872))
                            ' The parts hold fixed text around the row id and dAmount. They are
                            ' joined by array index, so the index constants set the layout, not
                            ' the order of these lines.
                            Dim sParts(ManifestKeyHolder.GetInt(286876) - 1) As String
                            ' Five slots are assigned, each at a stored index: leading text, row
                            ' id, middle text, dAmount, closing text. If the declared array were
                            ' shorter than the largest of these indices, the assignment would
                            ' throw and the Catch would end the loop.
                            sParts(ManifestKeyHolder.GetInt(286880)) = ManifestDataHolder.GetString2(46066)
                            sParts(ManifestKeyHolder.GetInt(286884)) = DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dRow_Loop, ManifestDataHolder.GetString2(26016)))))
                            sParts(ManifestKeyHolder.GetInt(286888)) = ManifestDataHolder.GetString2(43338)
                            ' InvariantCulture keeps a dot as the decimal separator and adds no
                            ' grouping whatever the regional settings. For example, 1234.5 is
                            ' written as 1234.5, not 1234,5.
                            sParts(ManifestKeyHolder.GetInt(286892)) = dAmount.ToString(System.Globalization.CultureInfo.InvariantCulture)
                            sParts(ManifestKeyHolder.GetInt(286896)) = ManifestDataHolder.GetString2(46171)
                            ' ArrayJoiner.JoinValues concatenates the slots in index order into
                            ' the second statement for this row.
                            sSql = ArrayJoiner.JoinValues(sParts)
                            ' Checked the same way as the first statement. A failure here does not
                            ' prevent the reload below, so ReportData is refreshed even when the
                            ' write did not take effect.
                            If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.ObjectEquals(BackupServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, sSql, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(286900), ManifestKeyHolder.GetInt(286904) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(286908) <> 0) = ManifestKeyHolder.GetInt(286912))) Then
                                MessageDisplayer.Show(AppSettings.LastMessage)
                            End If
                            ' ReportData is replaced only after the write, so the roll-up reads
                            ' the new amount.
                            ReportData = DataSetFactory.Create()
                            ' The reload query is a fixed string, so with n matched rows on this
                            ' path the query runs n times, once after each write.
                            sSql = ManifestDataHolder.GetString2(44984)
                            ' GetDataSet fills the new set under a fixed table name. The roll-up
                            ' later reaches its tables through TableAccess.GetTable with a stored
                            ' index.
                            BackupServer.GetDataSet(AppSettings.ReportSubtitle, sSql, AppSettings.LastMessage, ReportData, ManifestDataHolder.GetString2(45037))
                        Else
                            ' Reached when sCellsInfo equals the marker but the row key lacks it.
                            ' The id check and Err_No update are the same as above, with their own
                            ' stored constants.
                            If DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dRow_Loop, ManifestDataHolder.GetString2(26016)))) = ManifestKeyHolder.GetConstant(286916) Then
                                Err_No = ManifestKeyHolder.GetInt(286924)
                            End If
                            ' The first-statement template differs from the one on the ReportData
                            ' path, so the two paths issue different first statements for the same
                            ' id.
                            sSql = FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(46176), DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dRow_Loop, ManifestDataHolder.GetString2(26016))))))
                            If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.ObjectEquals(BackupServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, sSql, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(286928), ManifestKeyHolder.GetInt(286932) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(286936) <> 0) = ManifestKeyHolder.GetInt(286940))) Then
                                MessageDisplayer.Show(AppSettings.LastMessage)
                            End If
                            ' As on the other path, the connection is set up again before the
                            ' second statement.
                            BackupServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.GetCode(), ManifestKeyHolder.GetInt(286944))
                            Dim sParts(ManifestKeyHolder.GetInt(286948) - 1) As String
                            ' The leading text is the same fixed piece that
                            ' ProcessAssetAdjustments uses for its TemplateData writes. The middle
                            ' and closing pieces are shared with every write layout in this file.
                            sParts(ManifestKeyHolder.GetInt(286952)) = ManifestDataHolder.GetString2(46273)
                            sParts(ManifestKeyHolder.GetInt(286956)) = DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dRow_Loop, ManifestDataHolder.GetString2(26016)))))
                            sParts(ManifestKeyHolder.GetInt(286960)) = ManifestDataHolder.GetString2(43338)
                            ' dAmount is the caller's value, unchanged, so every matched row on
                            ' this path receives the same amount.
                            sParts(ManifestKeyHolder.GetInt(286964)) = dAmount.ToString(System.Globalization.CultureInfo.InvariantCulture)
                            sParts(ManifestKeyHolder.GetInt(286968)) = ManifestDataHolder.GetString2(46171)
                            sSql = ArrayJoiner.JoinValues(sParts)
                            If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.ObjectEquals(BackupServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, sSql, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(286972), ManifestKeyHolder.GetInt(286976) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(286980) <> 0) = ManifestKeyHolder.GetInt(286984))) Then
                                MessageDisplayer.Show(AppSettings.LastMessage)
                            End If
                            ' The connection is set up again before the TemplateData reload.
                            BackupServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.GetCode(), ManifestKeyHolder.GetInt(286988))
                            ' This path reloads TemplateData instead of ReportData.
                            TemplateData = DataSetFactory.Create()
                            ' Fixed reload query for TemplateData. Marker-mode roll-ups read only
                            ' this set, so it must be refreshed before ProcessAssetAdjustments
                            ' runs for this row.
                            sSql = ManifestDataHolder.GetString2(45062)
                            BackupServer.GetDataSet(AppSettings.ReportSubtitle, sSql, AppSettings.LastMessage, TemplateData, ManifestDataHolder.GetString2(45131))
                        End If
                    ElseIf App.StringComparer.CompareString(sCellsInfo, ManifestDataHolder.GetString2(46394), ManifestKeyHolder.GetInt(286992) <> 0) = ManifestKeyHolder.GetInt(286996) Or App.StringComparer.CompareString(sCellsInfo, "", ManifestKeyHolder.GetInt(287000) <> 0) = ManifestKeyHolder.GetInt(287004) Then
                        ' Only rows whose key lacks the marker are written on this path. Marker
                        ' rows get no write here, yet they still reach the roll-up.
                        If Not StringMatcher.Contains(KeyConverter.ToKey(RowFieldReader.GetColumnValue(dRow_Loop, ManifestDataHolder.GetString2(45964))), ManifestDataHolder.GetString2(45917)) Then
                            ' Same id check as the other branches, with its own stored constants
                            ' for both the compared value and the code.
                            If DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dRow_Loop, ManifestDataHolder.GetString2(26016)))) = ManifestKeyHolder.GetConstant(287008) Then
                                Err_No = ManifestKeyHolder.GetInt(287016)
                            End If
                            ' Uses the same first-statement template as the ReportData path of the
                            ' marker branch.
                            sSql = FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(45985), DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dRow_Loop, ManifestDataHolder.GetString2(26016))))))
                            If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.ObjectEquals(BackupServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, sSql, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(287020), ManifestKeyHolder.GetInt(287024) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(287028) <> 0) = ManifestKeyHolder.GetInt(287032))) Then
                                MessageDisplayer.Show(AppSettings.LastMessage)
                            End If
                            ' The connection is set up again before the second statement, as on
                            ' the other paths.
                            BackupServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.GetCode(), ManifestKeyHolder.GetInt(287036))
                            Dim sParts(ManifestKeyHolder.GetInt(287040) - 1) As String
                            ' The layout matches the ReportData path above: the same leading,
                            ' middle and closing text around the id and dAmount.
                            sParts(ManifestKeyHolder.GetInt(287044)) = ManifestDataHolder.GetString2(46066)
                            sParts(ManifestKeyHolder.GetInt(287048)) = DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dRow_Loop, ManifestDataHolder.GetString2(26016)))))
                            sParts(ManifestKeyHolder.GetInt(287052)) = ManifestDataHolder.GetString2(43338)
                            sParts(ManifestKeyHolder.GetInt(287056)) = dAmount.ToString(System.Globalization.CultureInfo.InvariantCulture)
                            sParts(ManifestKeyHolder.GetInt(287060)) = ManifestDataHolder.GetString2(46171)
                            sSql = ArrayJoiner.JoinValues(sParts)
                            If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.ObjectEquals(BackupServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, sSql, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(287064), ManifestKeyHolder.GetInt(287068) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(287072) <> 0) = ManifestKeyHolder.GetInt(287076))) Then
                                MessageDisplayer.Show(AppSettings.LastMessage)
                            End If
                            BackupServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.GetCode(), ManifestKeyHolder.GetInt(287080))
                            ' This branch also ends with a ReportData reload. Both ReportData-path
                            ' branches therefore leave ReportData current before the roll-up reads
                            ' it.
                            ReportData = DataSetFactory.Create()
                            sSql = ManifestDataHolder.GetString2(44984)
                            BackupServer.GetDataSet(AppSettings.ReportSubtitle, sSql, AppSettings.LastMessage, ReportData, ManifestDataHolder.GetString2(45037))
                        End If
                    End If
                    ' sCellsInfo, not sReportingDate, is passed on as the roll-up's
                    ' sReportingDate, and it picks the TemplateData or ReportData path there. The
                    ' roll-up runs once for every matched row, including rows the branches above
                    ' wrote nothing for.
                    If App.StringComparer.CompareString(sReportingDate, ManifestDataHolder.GetString2(46429), ManifestKeyHolder.GetInt(287084) <> 0) <> 0 Then
                        ' The first argument is a text column of the row, which
                        ' ProcessAssetAdjustments uses as sl to find links. The level comes from
                        ' CodeConverter.ToCode of DefaultDateFormat, while ProcessAssetAdjustments
                        ' compares it with TextNumberParser.GetValue of the same setting. Closing
                        ' mode is taken only when the two conversions give the same number.
                        ProcessAssetAdjustments(StringConverter.ToText(RowFieldReader.GetColumnValue(dRow_Loop, ManifestDataHolder.GetString2(25774))), xCmd, CodeConverter.ToCode(AppSettings.DefaultDateFormat), sCellsInfo)
                    End If
                Next
            End If
        Catch Ex As Exception
            ' An exception ends the whole loop. Statements already executed stay in place.
            ProjectErrorSetter.SetError(Ex, Err_No)
            ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Returns one field of the row picked by key iDecimal. The result array is indexed without a
    ''' length check, so a key with no row throws to the caller, and nothing here catches it.
    ''' </summary>
    Private Function GetAssetValue(ByVal iDecimal As Integer) As String
        ' Selects from the FixedAssetData table chosen by a stored index, using a filter made of
        ' fixed text and iDecimal as text. It takes the row at a stored index and returns that
        ' row's key column, the same column InsertAssetEntry tests for the marker, as text.
        Dim sValue As String = StringConverter.ToText(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(FixedAssetData), ManifestKeyHolder.GetInt(287092)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(46450), IndexFormatter.ToText(iDecimal)))(ManifestKeyHolder.GetInt(287096)), ManifestDataHolder.GetString2(45964)))
        Return sValue
    End Function

    ''' <summary>
    ''' Recomputes the total for each account linked to sl, stores it per period, then recurses with
    ''' that account so the total reaches the next level. iLevel picks the closing mode
    ''' (DefaultDateFormat code) or the opening mode (DefaultNumberFormat code); any other value
    ''' does nothing. There is no depth limit, so the links in LoadedData must not form a cycle, or
    ''' the recursion runs until the stack overflows.
    ''' </summary>
    Private Sub ProcessAssetAdjustments(ByVal sl As String, ByRef xCmd As OleDbCommand, ByVal iLevel As Integer, Optional ByVal sReportingDate As String = "")
        ' Both enumerators are locals, so each recursive call has its own pair. Each is reassigned
        ' inside its loop, and the Finally blocks dispose whichever enumerator was created last.
        Dim sumEnumerator As IEnumerator = Nothing
        Dim saveEnumerator As IEnumerator = Nothing
        ' Both settings are parsed again on every call. If both parse to the same number, only the
        ' closing branch runs, because it is tested first.
        If iLevel = TextNumberParser.GetValue(AppSettings.DefaultDateFormat) Then
            ' The sum and save loops below have Finally blocks but no Catch. An error inside them
            ' reaches this outer Catch and ends the closing pass for all remaining links of sl.
            ' Writes and recursive calls already done stay done.
            Try
                Dim drAccounts() As DataRow
                ' In closing mode, links are selected by sl and EndColumn.
                drAccounts = RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(LoadedData), ManifestKeyHolder.GetInt(287100)), FilterBuilder2.BuildFilter(ManifestDataHolder.GetString2(45226), sl, ManifestDataHolder.GetString2(45892), IndexFormatter.ToText(EndColumn)))
                ' Each link row is handled on its own: find its target account, total that
                ' account's children, store the total per period, reload, then recurse.
                For iRowsCount As Integer = ManifestKeyHolder.GetInt(287104) To drAccounts.Length - 1 Step ManifestKeyHolder.GetInt(287356)
                    Dim rOw As DataRow = drAccounts(iRowsCount)
                    ' Assigned inside the Try. The Catch sets it to Nothing and moves to the next
                    ' link, so code after the Try always sees a found row.
                    Dim rst As DataRow

                    Try
                        ' rst is the row whose key equals this link's field. When none matches,
                        ' the indexing throws, the error is logged, and only this link is skipped.
                        rst = RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(LoadedData), ManifestKeyHolder.GetInt(287108)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(46450), KeyConverter.ToKey(RowFieldReader.GetColumnValue(rOw, ManifestDataHolder.GetString2(46484)))))(ManifestKeyHolder.GetInt(287112))
                        ' Rows whose value equals either checked constant are skipped and get no
                        ' total.
                        If NumberConverter.Format(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rst, ManifestDataHolder.GetString2(46484)))))) = ManifestKeyHolder.GetConstant(287116) Or NumberConverter.Format(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rst, ManifestDataHolder.GetString2(46484)))))) = ManifestKeyHolder.GetConstant(287124) Then
                            ' Skips to the next link with no write and no recursion, so the
                            ' skipped account's own links are not visited from this call.
                            Continue For
                        End If
                    Catch Ex As Exception
                        ErrorLogger.LogException(Ex)
                        rst = Nothing
                        ErrorHandler.Recover()
                        Continue For
                    End Try

                    Dim dClosingSum As Double
                    ' Starts from a fixed value for each account, so nothing carries over between
                    ' accounts.
                    dClosingSum = ManifestKeyHolder.GetConstant(287132)
                    Dim drST() As DataRow
                    ' Children of rst are selected by its id. Each child adds at most one term.
                    drST = RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(LoadedData), ManifestKeyHolder.GetInt(287140)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(46501), KeyConverter.ToKey(RowFieldReader.GetColumnValue(rst, ManifestDataHolder.GetString2(26016)))))
                    ' Each child contributes through its own period list from LoadAssetNames,
                    ' filtered with the parent's sReportingDate. Marker and non-marker rows are
                    ' therefore never mixed in one total.
                    For iSubCount As Integer = ManifestKeyHolder.GetInt(287144) To drST.Length - 1 Step ManifestKeyHolder.GetInt(287216)
                        Dim mRow As DataRow = drST(iSubCount)
                        ' This Try has no Catch. An error for one child is not contained per
                        ' child: it ends the whole closing pass through the outer Catch once the
                        ' Finally has disposed the enumerator.
                        Try
                            ' sumEnumerator is reused for every child and disposed in Finally each
                            ' time.
                            sumEnumerator = EnumeratorFactory3.GetEnumerator(LoadAssetNames(StringConverter.ToText(RowFieldReader.GetColumnValue(mRow, ManifestDataHolder.GetString2(25774))), sReportingDate))
                            ' Periods are visited in list order, which is the order of the rows
                            ' returned by the FixedAssetData select in LoadAssetNames. That order
                            ' decides which period supplies the child's term.
                            While EnumeratorMoveNext.MoveNext(sumEnumerator)
                                ' LoadAssetNames stores each item as a Double. It is converted to
                                ' Integer here so it can be placed in the period filter.
                                Dim iPeriod As Integer = IntConverter.ToInteger(EnumeratorCurrent.GetCurrent(sumEnumerator))
                                ' In marker mode only TemplateData is read. Periods with no row or
                                ' a zero product are passed over, and the first nonzero product is
                                ' added.
                                If App.StringComparer.CompareString(sReportingDate, ManifestDataHolder.GetString2(45917), ManifestKeyHolder.GetInt(287148) <> 0) = 0 Then
                                    ' OrElse short-circuits, so the product is computed only when
                                    ' the row-count test fails. The row is then taken from the
                                    ' select at a stored index.
                                    If RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(TemplateData), ManifestKeyHolder.GetInt(287152)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexBoxer.ToText(iPeriod))).Length <= ManifestKeyHolder.GetInt(287156) OrElse NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(TemplateData), ManifestKeyHolder.GetInt(287160)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexBoxer.ToText(iPeriod)))(ManifestKeyHolder.GetInt(287164)), ManifestDataHolder.GetString2(43218))))) * NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(mRow, ManifestDataHolder.GetString2(46524))))) = ManifestKeyHolder.GetConstant(287168) Then
                                        Continue While
                                    End If
                                    ' The period value times the child's factor. For example, 150
                                    ' with a factor of 2 adds 300.
                                    dClosingSum += NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(TemplateData), ManifestKeyHolder.GetInt(287176)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexBoxer.ToText(iPeriod)))(ManifestKeyHolder.GetInt(287180)), ManifestDataHolder.GetString2(43218))))) * NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(mRow, ManifestDataHolder.GetString2(46524)))))
                                    ' Stops after the first term, so a child adds at most once.
                                    ' For example, if its first period has no row and its second
                                    ' does, the second supplies the term and the third is never
                                    ' read.
                                    Exit While
                                End If
                                ' Outside marker mode, ReportData is read the same way: the first
                                ' period with a row and a nonzero product is added.
                                If RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ReportData), ManifestKeyHolder.GetInt(287184)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexBoxer.ToText(iPeriod))).Length > ManifestKeyHolder.GetInt(287188) Then
                                    ' Reached only outside marker mode, because the marker branch
                                    ' above always leaves the iteration through Continue While or
                                    ' Exit While.
                                    If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ReportData), ManifestKeyHolder.GetInt(287192)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexBoxer.ToText(iPeriod)))(ManifestKeyHolder.GetInt(287196)), ManifestDataHolder.GetString2(43218))))) * NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(mRow, ManifestDataHolder.GetString2(46524))))) <> ManifestKeyHolder.GetConstant(287200) Then
                                        ' The same product as in the test above, computed again
                                        ' from a fresh select on ReportData.
                                        dClosingSum += NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(ReportData), ManifestKeyHolder.GetInt(287208)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexBoxer.ToText(iPeriod)))(ManifestKeyHolder.GetInt(287212)), ManifestDataHolder.GetString2(43218))))) * NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(mRow, ManifestDataHolder.GetString2(46524)))))
                                        Exit While
                                    End If
                                End If
                            End While
                        Finally
                            ' Runs after each child, including when the sum loop throws. An
                            ' enumerator that is not IDisposable is left as it is.
                            If TypeOf sumEnumerator Is IDisposable Then
                                ComponentDisposer.DisposeUtil(TryCast(sumEnumerator, IDisposable))
                            End If
                        End Try
                    Next

                    ' A separate Try-Finally around the save loop. As with the sums, errors pass
                    ' to the outer Catch after disposal.
                    Try
                        ' The same dClosingSum is stored for every period returned for rst itself.
                        saveEnumerator = EnumeratorFactory3.GetEnumerator(LoadAssetNames(StringConverter.ToText(RowFieldReader.GetColumnValue(rst, ManifestDataHolder.GetString2(25774))), sReportingDate))
                        ' For each period of rst, in this order: two statements, a reload, then
                        ' one recursive call.
                        While EnumeratorMoveNext.MoveNext(saveEnumerator)
                            Dim iPeriod As Integer = IntConverter.ToInteger(EnumeratorCurrent.GetCurrent(saveEnumerator))
                            ' The connection is set up before the first statement of each period.
                            BackupServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.GetCode(), ManifestKeyHolder.GetInt(287220))
                            Dim sSql As String = ""
                            ' Marker mode writes and reloads TemplateData; otherwise ReportData.
                            ' The reload must come before the recursive call, because the next
                            ' level sums from these sets.
                            If App.StringComparer.CompareString(sReportingDate, ManifestDataHolder.GetString2(45917), ManifestKeyHolder.GetInt(287224) <> 0) = 0 Then
                                ' First statement for this period: a template, the period as text,
                                ' and a fixed trailing piece, combined by FilterBuilder3.
                                sSql = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45611), IndexFormatter.ToText(iPeriod), ManifestDataHolder.GetString2(43345))
                                If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.ObjectEquals(BackupServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, sSql, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(287228), ManifestKeyHolder.GetInt(287232) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(287236) <> 0) = ManifestKeyHolder.GetInt(287240))) Then
                                    MessageDisplayer.Show(AppSettings.LastMessage)
                                End If
                                BackupServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.GetCode(), ManifestKeyHolder.GetInt(287244))
                                ' The second statement uses the TemplateData layout also used by
                                ' InsertAssetEntry's TemplateData branch, with the period in place
                                ' of the row id and dClosingSum in place of dAmount.
                                Dim sParts(ManifestKeyHolder.GetInt(287248) - 1) As String
                                sParts(ManifestKeyHolder.GetInt(287252)) = ManifestDataHolder.GetString2(46273)
                                sParts(ManifestKeyHolder.GetInt(287256)) = IndexFormatter.ToText(iPeriod)
                                sParts(ManifestKeyHolder.GetInt(287260)) = ManifestDataHolder.GetString2(43338)
                                ' Invariant formatting again, so a total of 2500.75 is written as
                                ' 2500.75 under any regional settings.
                                sParts(ManifestKeyHolder.GetInt(287264)) = dClosingSum.ToString(System.Globalization.CultureInfo.InvariantCulture)
                                sParts(ManifestKeyHolder.GetInt(287268)) = ManifestDataHolder.GetString2(46171)
                                sSql = ArrayJoiner.JoinValues(sParts)
                                If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.ObjectEquals(BackupServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, sSql, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(287272), ManifestKeyHolder.GetInt(287276) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(287280) <> 0) = ManifestKeyHolder.GetInt(287284))) Then
                                    MessageDisplayer.Show(AppSettings.LastMessage)
                                End If
                                BackupServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.GetCode(), ManifestKeyHolder.GetInt(287288))
                                TemplateData = DataSetFactory.Create()
                                sSql = ManifestDataHolder.GetString2(45062)
                                BackupServer.GetDataSet(AppSettings.ReportSubtitle, sSql, AppSettings.LastMessage, TemplateData, ManifestDataHolder.GetString2(45131))
                                ' Recursion runs once per period of rst, so an account with three
                                ' periods processes the next level three times.
                                ProcessAssetAdjustments(StringConverter.ToText(RowFieldReader.GetColumnValue(rst, ManifestDataHolder.GetString2(25774))), xCmd, iLevel, sReportingDate)
                            Else
                                ' Non-marker path: the same order of steps, using the ReportData
                                ' templates for both statements.
                                sSql = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45526), IndexFormatter.ToText(iPeriod), ManifestDataHolder.GetString2(43345))
                                If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.ObjectEquals(BackupServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, sSql, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(287292), ManifestKeyHolder.GetInt(287296) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(287300) <> 0) = ManifestKeyHolder.GetInt(287304))) Then
                                    MessageDisplayer.Show(AppSettings.LastMessage)
                                End If
                                BackupServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.GetCode(), ManifestKeyHolder.GetInt(287308))
                                Dim sParts(ManifestKeyHolder.GetInt(287312) - 1) As String
                                ' The leading text matches the ReportData path of
                                ' InsertAssetEntry, with the period in the id slot.
                                sParts(ManifestKeyHolder.GetInt(287316)) = ManifestDataHolder.GetString2(46066)
                                sParts(ManifestKeyHolder.GetInt(287320)) = IndexFormatter.ToText(iPeriod)
                                sParts(ManifestKeyHolder.GetInt(287324)) = ManifestDataHolder.GetString2(43338)
                                sParts(ManifestKeyHolder.GetInt(287328)) = dClosingSum.ToString(System.Globalization.CultureInfo.InvariantCulture)
                                sParts(ManifestKeyHolder.GetInt(287332)) = ManifestDataHolder.GetString2(46171)
                                sSql = ArrayJoiner.JoinValues(sParts)
                                If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.ObjectEquals(BackupServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, sSql, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(287336), ManifestKeyHolder.GetInt(287340) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(287344) <> 0) = ManifestKeyHolder.GetInt(287348))) Then
                                    MessageDisplayer.Show(AppSettings.LastMessage)
                                End If
                                BackupServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.GetCode(), ManifestKeyHolder.GetInt(287352))
                                ReportData = DataSetFactory.Create()
                                sSql = ManifestDataHolder.GetString2(44984)
                                BackupServer.GetDataSet(AppSettings.ReportSubtitle, sSql, AppSettings.LastMessage, ReportData, ManifestDataHolder.GetString2(45037))
                                ' Passes rst's text column as the new sl, with the same level and
                                ' sReportingDate, so one mode and one data set are used down the
                                ' whole chain. For example, if links lead from A to B and from B
                                ' to C, the call with A stores B's total and then calls with B,
                                ' which stores C's total.
                                ProcessAssetAdjustments(StringConverter.ToText(RowFieldReader.GetColumnValue(rst, ManifestDataHolder.GetString2(25774))), xCmd, iLevel, sReportingDate)
                            End If
                        End While
                    Finally
                        If TypeOf saveEnumerator Is IDisposable Then
                            ComponentDisposer.DisposeUtil(TryCast(saveEnumerator, IDisposable))
                        End If
                    End Try
                Next
            Catch Ex As Exception
                ErrorLogger.LogException(Ex)
                ErrorHandler.Recover()
            End Try
        ElseIf iLevel = TextNumberParser.GetValue(AppSettings.DefaultNumberFormat) Then
            ' This branch has its own outer Try, so an error here is logged and ends only the
            ' opening pass of this call.
            Try
                Dim drAccounts() As DataRow
                ' In opening mode, links are selected by sl and fixed text instead of EndColumn.
                drAccounts = RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(LoadedData), ManifestKeyHolder.GetInt(287360)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45226), sl, ManifestDataHolder.GetString2(12688)))
                For iRowsCount As Integer = ManifestKeyHolder.GetInt(287364) To drAccounts.Length - 1 Step ManifestKeyHolder.GetInt(287512)
                    Dim rOw As DataRow = drAccounts(iRowsCount)
                    Dim rst As DataRow

                    Try
                        ' The target lookup and the skip test are the same as in closing mode,
                        ' each with its own stored constants.
                        rst = RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(LoadedData), ManifestKeyHolder.GetInt(287368)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(46450), KeyConverter.ToKey(RowFieldReader.GetColumnValue(rOw, ManifestDataHolder.GetString2(46484)))))(ManifestKeyHolder.GetInt(287372))
                        If NumberConverter.Format(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rst, ManifestDataHolder.GetString2(46484)))))) = ManifestKeyHolder.GetConstant(287376) Or NumberConverter.Format(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rst, ManifestDataHolder.GetString2(46484)))))) = ManifestKeyHolder.GetConstant(287384) Then
                            Continue For
                        End If
                    Catch Ex As Exception
                        ErrorLogger.LogException(Ex)
                        rst = Nothing
                        ErrorHandler.Recover()
                        Continue For
                    End Try

                    ' Opening sums read only TemplateData, whatever sReportingDate is.
                    Dim dOpeningSum As Double
                    dOpeningSum = ManifestKeyHolder.GetConstant(287392)
                    Dim drST() As DataRow
                    ' Children are found by rst's id, as in closing mode.
                    drST = RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(LoadedData), ManifestKeyHolder.GetInt(287400)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(46501), KeyConverter.ToKey(RowFieldReader.GetColumnValue(rst, ManifestDataHolder.GetString2(26016)))))
                    For iSubCount As Integer = ManifestKeyHolder.GetInt(287404) To drST.Length - 1 Step ManifestKeyHolder.GetInt(287440)
                        Dim mRow As DataRow = drST(iSubCount)
                        Try
                            ' sReportingDate still decides which rows LoadAssetNames returns, even
                            ' though the sums read only TemplateData.
                            sumEnumerator = EnumeratorFactory3.GetEnumerator(LoadAssetNames(StringConverter.ToText(RowFieldReader.GetColumnValue(mRow, ManifestDataHolder.GetString2(25774))), sReportingDate))
                            While EnumeratorMoveNext.MoveNext(sumEnumerator)
                                Dim iPeriod As Integer = IntConverter.ToInteger(EnumeratorCurrent.GetCurrent(sumEnumerator))
                                ' The first period with a row and a nonzero product is added; the
                                ' rest are ignored.
                                If RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(TemplateData), ManifestKeyHolder.GetInt(287408)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexBoxer.ToText(iPeriod))).Length > ManifestKeyHolder.GetInt(287412) Then
                                    ' There is no combined OrElse test here. A period with no row
                                    ' simply falls through to the next period.
                                    If NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(TemplateData), ManifestKeyHolder.GetInt(287416)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexBoxer.ToText(iPeriod)))(ManifestKeyHolder.GetInt(287420)), ManifestDataHolder.GetString2(43218))))) * NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(mRow, ManifestDataHolder.GetString2(46524))))) <> ManifestKeyHolder.GetConstant(287424) Then
                                        ' The term is the period value times the child's factor.
                                        ' For example, a value of 80 with a factor of 0.5 adds 40.
                                        dOpeningSum += NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableAccess.GetTable(DataSetAccessor.GetTables(TemplateData), ManifestKeyHolder.GetInt(287432)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43199), IndexBoxer.ToText(iPeriod)))(ManifestKeyHolder.GetInt(287436)), ManifestDataHolder.GetString2(43218))))) * NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(mRow, ManifestDataHolder.GetString2(46524)))))
                                        Exit While
                                    End If
                                End If
                            End While
                        Finally
                            If TypeOf sumEnumerator Is IDisposable Then
                                ComponentDisposer.DisposeUtil(TryCast(sumEnumerator, IDisposable))
                            End If
                        End Try
                    Next

                    Try
                        ' Periods of rst come from LoadAssetNames with the same sReportingDate, so
                        ' the periods written in opening mode still depend on the marker test.
                        saveEnumerator = EnumeratorFactory3.GetEnumerator(LoadAssetNames(StringConverter.ToText(RowFieldReader.GetColumnValue(rst, ManifestDataHolder.GetString2(25774))), sReportingDate))
                        While EnumeratorMoveNext.MoveNext(saveEnumerator)
                            Dim iPeriod As Integer = IntConverter.ToInteger(EnumeratorCurrent.GetCurrent(saveEnumerator))
                            BackupServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.GetCode(), ManifestKeyHolder.GetInt(287444))
                            Dim sSql As String = ""
                            ' Opening totals always go through the TemplateData path and reload
                            ' TemplateData, which the sums above read.
                            sSql = FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(45611), IndexFormatter.ToText(iPeriod), ManifestDataHolder.GetString2(43345))
                            If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.ObjectEquals(BackupServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, sSql, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(287448), ManifestKeyHolder.GetInt(287452) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(287456) <> 0) = ManifestKeyHolder.GetInt(287460))) Then
                                MessageDisplayer.Show(AppSettings.LastMessage)
                            End If
                            BackupServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.GetCode(), ManifestKeyHolder.GetInt(287464))
                            ' The second statement uses the TemplateData layout, with the period
                            ' and dOpeningSum filled in.
                            Dim sParts(ManifestKeyHolder.GetInt(287468) - 1) As String
                            sParts(ManifestKeyHolder.GetInt(287472)) = ManifestDataHolder.GetString2(46273)
                            sParts(ManifestKeyHolder.GetInt(287476)) = IndexFormatter.ToText(iPeriod)
                            sParts(ManifestKeyHolder.GetInt(287480)) = ManifestDataHolder.GetString2(43338)
                            sParts(ManifestKeyHolder.GetInt(287484)) = dOpeningSum.ToString(System.Globalization.CultureInfo.InvariantCulture)
                            sParts(ManifestKeyHolder.GetInt(287488)) = ManifestDataHolder.GetString2(46171)
                            sSql = ArrayJoiner.JoinValues(sParts)
                            If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.ObjectEquals(BackupServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, sSql, AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(287492), ManifestKeyHolder.GetInt(287496) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(287500) <> 0) = ManifestKeyHolder.GetInt(287504))) Then
                                MessageDisplayer.Show(AppSettings.LastMessage)
                            End If
                            BackupServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder3.BuildFilter(AppSettings.ReportFileName, AppSettings.UserName, ManifestDataHolder.GetString2(45517)), AppPaths2.GetCode(), ManifestKeyHolder.GetInt(287508))
                            ' Recreated after every period write, so both the next period's
                            ' iteration and the recursive call read fresh values.
                            TemplateData = DataSetFactory.Create()
                            sSql = ManifestDataHolder.GetString2(45062)
                            BackupServer.GetDataSet(AppSettings.ReportSubtitle, sSql, AppSettings.LastMessage, TemplateData, ManifestDataHolder.GetString2(45131))
                            ' As in closing mode, this runs once per period of rst and only after
                            ' the reload.
                            ProcessAssetAdjustments(StringConverter.ToText(RowFieldReader.GetColumnValue(rst, ManifestDataHolder.GetString2(25774))), xCmd, iLevel, sReportingDate)
                        End While
                    Finally
                        If TypeOf saveEnumerator Is IDisposable Then
                            ComponentDisposer.DisposeUtil(TryCast(saveEnumerator, IDisposable))
                        End If
                    End Try
                Next
            Catch Ex As Exception
                ErrorLogger.LogException(Ex)
                ErrorHandler.Recover()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the ids of asset rows for sAccountNo, selected together with EndRow. If
    ''' sReportingDate equals the marker, only rows whose normalized key contains it are kept; any
    ''' other value keeps only rows without it. The two cases never overlap, so one account's rows
    ''' are split between the two calls.
    ''' </summary>
    Private Function LoadAssetNames(ByVal sAccountNo As String, Optional ByVal sReportingDate As String = "") As ArrayList
        ' Declared outside the Try so that both the normal path and the Catch can assign the list
        ' that is returned.
        Dim arAssets As ArrayList
        Try
            ' Created before the branch, so the list comes back empty when the select matches no
            ' rows.
            arAssets = ListFactory.CreateStyle()
            ' The check is "= 0", so only a string equal to the marker under the comparison-mode
            ' flag selects the marker branch. Any other text takes the Else branch.
            If App.StringComparer.CompareString(sReportingDate, ManifestDataHolder.GetString2(46543), ManifestKeyHolder.GetInt(287516) <> 0) = 0 Then
                ' Both branches build the same filter from sAccountNo and EndRow. Only the key
                ' test on each row differs.
                Dim dtAssets As DataTable = TableAccess.GetTable(DataSetAccessor.GetTables(FixedAssetData), ManifestKeyHolder.GetInt(287520))
                ' Filter pieces in index order: column text, sAccountNo, more fixed text, EndRow,
                ' closing text. sAccountNo is placed into the filter text as given.
                Dim sParts(ManifestKeyHolder.GetInt(287524) - 1) As String
                sParts(ManifestKeyHolder.GetInt(287528)) = ManifestDataHolder.GetString2(45226)
                sParts(ManifestKeyHolder.GetInt(287532)) = sAccountNo
                sParts(ManifestKeyHolder.GetInt(287536)) = ManifestDataHolder.GetString2(46588)
                ' InsertAssetEntry selects with StartRow, while this function selects with EndRow.
                sParts(ManifestKeyHolder.GetInt(287540)) = IndexBoxer.ToText(EndRow)
                sParts(ManifestKeyHolder.GetInt(287544)) = ManifestDataHolder.GetString2(46627)
                ' Select returns the matching rows. The loop's upper bound is Length - 1, so an
                ' empty result leaves the list empty.
                Dim dtsearch() As DataRow = RowSelector2.Select(dtAssets, ArrayJoiner.JoinValues(sParts))
                For iRowsCount As Integer = ManifestKeyHolder.GetInt(287548) To dtsearch.Length - 1 Step ManifestKeyHolder.GetInt(287552)
                    Dim dRow_Loop As DataRow = dtsearch(iRowsCount)
                    ' The key is normalized before the test, unlike InsertAssetEntry, which tests
                    ' the key without normalizing it.
                    If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(dRow_Loop, ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(46543)) Then
                        ' Ids are stored as parsed numbers, and callers read them back through
                        ' IntConverter.ToInteger.
                        ListIndexer.AddItem(arAssets, DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dRow_Loop, ManifestDataHolder.GetString2(26016)))))
                    End If
                Next
            Else
                ' Non-marker branch: the same select as above, with the opposite key test.
                Dim dtAssets As DataTable = TableAccess.GetTable(DataSetAccessor.GetTables(FixedAssetData), ManifestKeyHolder.GetInt(287556))
                Dim sParts(ManifestKeyHolder.GetInt(287560) - 1) As String
                sParts(ManifestKeyHolder.GetInt(287564)) = ManifestDataHolder.GetString2(45226)
                sParts(ManifestKeyHolder.GetInt(287568)) = sAccountNo
                sParts(ManifestKeyHolder.GetInt(287572)) = ManifestDataHolder.GetString2(46588)
                sParts(ManifestKeyHolder.GetInt(287576)) = IndexBoxer.ToText(EndRow)
                sParts(ManifestKeyHolder.GetInt(287580)) = ManifestDataHolder.GetString2(46627)
                Dim dtsearch() As DataRow = RowSelector2.Select(dtAssets, ArrayJoiner.JoinValues(sParts))
                For iRowsCount As Integer = ManifestKeyHolder.GetInt(287584) To dtsearch.Length - 1 Step ManifestKeyHolder.GetInt(287588)
                    Dim dRow_Loop As DataRow = dtsearch(iRowsCount)
                    ' The key is normalized before the test, so a key that contains the marker
                    ' only after normalization counts as a marker row and is left out here.
                    If Not StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RowFieldReader.GetColumnValue(dRow_Loop, ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(46543)) Then
                        ' Stored as a Double, the same way as in the marker branch.
                        ListIndexer.AddItem(arAssets, DoubleConverter.ToDouble(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(dRow_Loop, ManifestDataHolder.GetString2(26016)))))
                    End If
                Next
            End If
        Catch Ex As Exception
            ' The exception is logged before the partial list is replaced.
            ErrorLogger.LogException(Ex)
            ' On failure the partial list is dropped and an empty one is returned. Callers' loops
            ' then run zero times, and nothing is stored for that account.
            arAssets = ListFactory.CreateStyle()
            ErrorHandler.Recover()
        End Try
        ' Either path assigns a new list before this point, so the result is a list object,
        ' possibly empty.
        Return arAssets
    End Function
End Class
