' Posts an amount against asset rows with text SQL commands and then pushes recalculated totals up
' a parent–child chain held in HierarchySet. PostAssetBranch resolves an asset value, writes to
' each matching _assetData row, reloads PostingSet or ClassDataSet, and passes each row's key to
' ApplyAllocations. ApplyAllocations sums child figures across a parent's sibling rows, writes
' that total for the parent's children, reloads the data set it just changed and calls itself with
' the parent's key, so the next level always reads the freshly written figures. GetChildIds
' supplies the child ids for both the summing and the writing loops. Command failures are shown
' from AppSettings.ConnectionStatus without stopping the run, and exceptions are logged and
' recovered.
Imports System.IO
Imports System.Data.OleDb

Imports Ionic.Zip
Imports System.Drawing.Printing



Partial Public Class FrmfixedassetsL2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes amount against every _assetData row that matches the looked-up asset value and
    ''' AssetId. The pair of commands is chosen by the status text from LookupAssetValue and by
    ''' whether the row's text column (the one GetAssetName returns) contains the text from
    ''' ManifestDataHolder.GetString2(45917). After each write the data set that ApplyAllocations
    ''' reads is reloaded, and allocation then starts from the row's key. command is handed on
    ''' unchanged to ApplyAllocations. An exception ends the loop, so rows after the failing one get
    ''' neither a write nor an allocation.
    ''' </summary>
    Private Sub PostAssetBranch(ByVal amount As Double, ByVal assetKey As String, ByVal periodKey As String, ByRef command As OleDbCommand, ByVal mode As String)
        ' status starts empty. If LookupAssetValue leaves it empty, rows fall into the ElseIf
        ' branch, which accepts an empty status as well as its second stored text.
        Dim status As String = ""
        Try
            ' The connection is initialised before the lookup. Every later command block calls
            ' InitialiseConn again with the same text built from ConnectionString, CompanyId and a
            ' stored suffix, so each write and reload starts on a reinitialised shared connection.
            WriteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetSecurityKey(), AppHelpers.EnumLookup.GetInt(52564))

            Dim sql As String

            Dim assetValue As String = ""
            ' assetValue and status are read only after this call. If assetValue is still empty,
            ' the guard below skips all work, including allocation.
            Call LookupAssetValue(assetKey, periodKey, mode, assetValue, status)
            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(assetValue), "", AppHelpers.EnumLookup.GetInt(52568) <> 0) <> 0 Then

                ' Uses a two-condition filter built from assetValue and AssetId, the id formatted
                ' through IndexFormatter. When no row matches, the loop body never runs and
                ' nothing is written or allocated.
                Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(52572)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45226), assetValue, AppHelpers.ManifestDataHolder.GetString2(45892), AppHelpers.IndexFormatter.ToText(AssetId)))

                For Each row As DataRow In rows

                    ' First case: status equals the stored text. The branch is then split per row
                    ' by whether the row's text column contains that same text. For example, with
                    ' status equal to that text, a row whose column holds it goes the PostingSet
                    ' route and any other row goes the ClassDataSet route.
                    If AppHelpers.StringComparer.CompareString(status, AppHelpers.ManifestDataHolder.GetString2(45917), AppHelpers.EnumLookup.GetInt(52580) <> 0) = 0 Then

                        If AppHelpers.StringMatcher.Contains(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(45964))), AppHelpers.ManifestDataHolder.GetString2(45917)) Then

                            ' The first command of the pair is a template filled with the row's
                            ' numeric id from column 26016, read as a Double and formatted. It
                            ' runs before the amount write, and both commands use the same row id.
                            sql = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45985), AppHelpers.DoubleFormatter.Format(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(26016))))))

                            ' ExecuteNonQueryNew's result is compared with an expected value, and
                            ' ConnectionStatus is tested for emptiness. Both tests are combined
                            ' with AndValues, and ConnectionStatus is shown only when the combined
                            ' check is false. Execution goes on to the next command either way, so
                            ' a failed first command does not prevent the amount write.
                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.AreEqual(WriteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(52612), AppHelpers.EnumLookup.GetInt(52616) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(52620) <> 0) = AppHelpers.EnumLookup.GetInt(52624))) Then
                                Dim answer As Windows.Forms.DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If

                            ' The connection is reinitialised between the two commands, as it is
                            ' before every command and reload in this file.
                            WriteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetSecurityKey(), AppHelpers.EnumLookup.GetInt(52584))

                            ' Five pieces are joined in order into one SQL text: the command
                            ' template, the row id, a stored separator text, the amount, and a
                            ' stored closing text. The same five-piece pattern is used for every
                            ' amount or total write below.
                            Dim parts As String() = New String(AppHelpers.EnumLookup.GetInt(52588) - 1) {}
                            parts(AppHelpers.EnumLookup.GetInt(52592)) = AppHelpers.ManifestDataHolder.GetString2(46066)
                            parts(AppHelpers.EnumLookup.GetInt(52596)) = AppHelpers.DoubleFormatter.Format(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(26016)))))
                            parts(AppHelpers.EnumLookup.GetInt(52600)) = AppHelpers.ManifestDataHolder.GetString2(43338)
                            ' InvariantCulture fixes the decimal separator. For example, 1234.5
                            ' becomes "1234.5" even where the user's regional settings would write
                            ' "1234,5", so the SQL text does not change with the machine's
                            ' culture.
                            parts(AppHelpers.EnumLookup.GetInt(52604)) = amount.ToString(System.Globalization.CultureInfo.InvariantCulture)
                            parts(AppHelpers.EnumLookup.GetInt(52608)) = AppHelpers.ManifestDataHolder.GetString2(46171)

                            sql = AppHelpers.ArrayJoiner.JoinValues(parts)


                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.AreEqual(WriteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(52612), AppHelpers.EnumLookup.GetInt(52616) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(52620) <> 0) = AppHelpers.EnumLookup.GetInt(52624))) Then
                                Dim answer As Windows.Forms.DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If

                            ' PostingSet is replaced with a new set and refilled from the stored
                            ' query into a named table. ApplyAllocations looks children up in
                            ' PostingSet by id, so this reload must happen before the allocation
                            ' call below or the total would miss the amount just written.
                            PostingSet = AppHelpers.DataSetFactory.Create()
                            WriteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetSecurityKey(), AppHelpers.EnumLookup.GetInt(52628))
                            sql = AppHelpers.ManifestDataHolder.GetString2(44984)
                            WriteServer.GetDataSet(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, PostingSet, AppHelpers.ManifestDataHolder.GetString2(45037))


                        Else

                            ' Rows whose column lacks the stored text use a different pair of
                            ' templates. The row id and the amount are inserted the same way as
                            ' above.
                            sql = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46176), AppHelpers.DoubleFormatter.Format(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(26016))))))

                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.AreEqual(WriteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(52632), AppHelpers.EnumLookup.GetInt(52636) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(52640) <> 0) = AppHelpers.EnumLookup.GetInt(52644))) Then
                                Dim answer As Windows.Forms.DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If



                            WriteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetSecurityKey(), AppHelpers.EnumLookup.GetInt(52648))


                            Dim parts As String() = New String(AppHelpers.EnumLookup.GetInt(52652) - 1) {}
                            parts(AppHelpers.EnumLookup.GetInt(52656)) = AppHelpers.ManifestDataHolder.GetString2(46273)
                            parts(AppHelpers.EnumLookup.GetInt(52660)) = AppHelpers.DoubleFormatter.Format(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(26016)))))
                            parts(AppHelpers.EnumLookup.GetInt(52664)) = AppHelpers.ManifestDataHolder.GetString2(43338)
                            parts(AppHelpers.EnumLookup.GetInt(52668)) = amount.ToString(System.Globalization.CultureInfo.InvariantCulture)
                            parts(AppHelpers.EnumLookup.GetInt(52672)) = AppHelpers.ManifestDataHolder.GetString2(46171)

                            sql = AppHelpers.ArrayJoiner.JoinValues(parts)


                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.AreEqual(WriteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(52676), AppHelpers.EnumLookup.GetInt(52680) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(52684) <> 0) = AppHelpers.EnumLookup.GetInt(52688))) Then
                                Dim answer As Windows.Forms.DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If



                            ' Here ClassDataSet, not PostingSet, is rebuilt, because rows on this
                            ' path are later summed from ClassDataSet when the mode equals the
                            ' stored text.
                            ClassDataSet = AppHelpers.DataSetFactory.Create()
                            WriteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetSecurityKey(), AppHelpers.EnumLookup.GetInt(52692))
                            sql = AppHelpers.ManifestDataHolder.GetString2(45062)
                            WriteServer.GetDataSet(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, ClassDataSet, AppHelpers.ManifestDataHolder.GetString2(45131))

                        End If

                    ElseIf AppHelpers.StringComparer.CompareString(status, AppHelpers.ManifestDataHolder.GetString2(46394), AppHelpers.EnumLookup.GetInt(52696) <> 0) = AppHelpers.EnumLookup.GetInt(52700) Or AppHelpers.StringComparer.CompareString(status, "", AppHelpers.EnumLookup.GetInt(52704) <> 0) = AppHelpers.EnumLookup.GetInt(52708) Then

                        ' Reached when status equals the text from GetString2(46394) or is empty.
                        ' Only rows whose column lacks the first stored text are written here.
                        ' Rows that contain it get no write in this branch, but they still reach
                        ' the allocation call below.
                        If Not AppHelpers.StringMatcher.Contains(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(45964))), AppHelpers.ManifestDataHolder.GetString2(45917)) Then

                            ' Uses the same first template and row id as the PostingSet route of
                            ' the first branch.
                            sql = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45985), AppHelpers.DoubleFormatter.Format(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(26016))))))

                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.AreEqual(WriteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(52712), AppHelpers.EnumLookup.GetInt(52716) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(52720) <> 0) = AppHelpers.EnumLookup.GetInt(52724))) Then
                                Dim answer As Windows.Forms.DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If

                            ' Unlike the first branch, the amount command is assembled before the
                            ' connection is reinitialised. Building the text does not touch the
                            ' connection, so the order of these two steps does not change the SQL
                            ' that runs.
                            Dim parts As String() = New String(AppHelpers.EnumLookup.GetInt(52728) - 1) {}
                            parts(AppHelpers.EnumLookup.GetInt(52732)) = AppHelpers.ManifestDataHolder.GetString2(46066)
                            parts(AppHelpers.EnumLookup.GetInt(52736)) = AppHelpers.DoubleFormatter.Format(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(26016)))))
                            parts(AppHelpers.EnumLookup.GetInt(52740)) = AppHelpers.ManifestDataHolder.GetString2(43338)
                            parts(AppHelpers.EnumLookup.GetInt(52744)) = amount.ToString(System.Globalization.CultureInfo.InvariantCulture)
                            parts(AppHelpers.EnumLookup.GetInt(52748)) = AppHelpers.ManifestDataHolder.GetString2(46171)

                            sql = AppHelpers.ArrayJoiner.JoinValues(parts)


                            ' The connection is reinitialised only now, just before the amount
                            ' command executes.
                            WriteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetSecurityKey(), AppHelpers.EnumLookup.GetInt(52752))
                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.AreEqual(WriteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(52756), AppHelpers.EnumLookup.GetInt(52760) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(52764) <> 0) = AppHelpers.EnumLookup.GetInt(52768))) Then
                                Dim answer As Windows.Forms.DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If



                            ' As in the first branch, PostingSet is reloaded so that allocation
                            ' sees the new amount.
                            PostingSet = AppHelpers.DataSetFactory.Create()
                            WriteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetSecurityKey(), AppHelpers.EnumLookup.GetInt(52772))
                            sql = AppHelpers.ManifestDataHolder.GetString2(44984)
                            WriteServer.GetDataSet(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, PostingSet, AppHelpers.ManifestDataHolder.GetString2(45037))

                        End If

                    End If


                    ' Allocation runs for every selected row, whichever branch wrote to it (or if
                    ' none did), unless assetKey equals the stored text from GetString2(46429).
                    ' The level comes from AppSettings.Original, the same setting ApplyAllocations
                    ' tests for its first branch. status is passed on as ApplyAllocations' mode.
                    If AppHelpers.StringComparer.CompareString(assetKey, AppHelpers.ManifestDataHolder.GetString2(46429), AppHelpers.EnumLookup.GetInt(52776) <> 0) <> 0 Then

                        ' The row's key column 25774, converted to text, becomes the starting key
                        ' that ApplyAllocations looks up in HierarchySet.
                        ApplyAllocations(AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(25774))), command, AppHelpers.CodeConverter.ToInt(AppHelpers.AppSettings.Original), status)

                    End If

                Next

            End If

        Catch ex As Exception

            ' Logging and Recover end the whole method. The remaining rows of the loop are neither
            ' posted nor allocated.
            AppHelpers.ErrorLogger.LogException(ex)
            Dim lastError As Exception = ex
            AppHelpers.ErrorHandler.Recover()

        End Try
    End Sub

    ''' <summary>
    ''' Returns the text column for the _assetData row whose id column matches rowId.
    ''' </summary>
    Private Function GetAssetName(ByVal rowId As Integer) As String
        Dim name As String

        ' The match array is indexed at the position given by EnumLookup.GetInt. If the filter
        ' matches too few rows for that position, the indexing throws, and with no handler here
        ' the exception reaches the caller.
        name = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(52784)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.IndexFormatter.ToText(rowId)))(AppHelpers.EnumLookup.GetInt(52788)), AppHelpers.ManifestDataHolder.GetString2(45964)))


        Return name
    End Function


    ''' <summary>
    ''' Recalculates totals one level up from assetKey and then calls itself with the parent's key,
    ''' climbing HierarchySet until a stop condition is met. level picks the branch. At the Original
    ''' level both modes are handled, reading ClassDataSet or PostingSet. At the Current level only
    ''' a mode different from the stored text is handled, and only ClassDataSet is read. Any other
    ''' level just initialises the connection. mode defaults to empty, is compared with the stored
    ''' text, and is forwarded to GetChildIds and to each recursive call.
    ''' </summary>
    Private Sub ApplyAllocations(ByVal assetKey As String, ByRef command As OleDbCommand, ByVal level As Integer, Optional ByVal mode As String = "")
        WriteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetSecurityKey(), AppHelpers.EnumLookup.GetInt(52792))


        Dim sql As String

        ' TextNumberParser.ToInt parses the setting text. PostAssetBranch builds its level from
        ' the same setting, so its calls land in this branch.
        If level = AppHelpers.TextNumberParser.ToInt(AppHelpers.AppSettings.Original) Then

            Dim isConsolidated As Boolean = AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(assetKey), AppHelpers.ManifestDataHolder.GetString2(46461))
            Try
                ' Selects the HierarchySet rows for this key at LastAlternatePeriod. An empty
                ' result ends this call without writing, which is one way the recursion stops.
                Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(HierarchySet), AppHelpers.EnumLookup.GetInt(52796)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45226), assetKey, AppHelpers.ManifestDataHolder.GetString2(45892), AppHelpers.IndexFormatter.ToText(LastAlternatePeriod)))
                For Each row As DataRow In rows
                    Dim parentRow As DataRow
                    Try
                        ' The parent is the row whose id column 46450 equals this row's link value
                        ' in column 46484. If no such row exists, the indexing throws. The handler
                        ' below then logs the error and moves on to the next row.
                        parentRow = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(HierarchySet), AppHelpers.EnumLookup.GetInt(52804)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(46484)))))(AppHelpers.EnumLookup.GetInt(52808))
                        ' If the parent's own link value equals either constant from
                        ' EnumLookup.GetConstant, the row is skipped: no total is written for it
                        ' and no recursion starts from it. The climb depends on the parent links
                        ' reaching such a row or a missing parent.
                        If AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(parentRow, AppHelpers.ManifestDataHolder.GetString2(46484)))))) = AppHelpers.EnumLookup.GetConstant(52812) Or AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(parentRow, AppHelpers.ManifestDataHolder.GetString2(46484)))))) = AppHelpers.EnumLookup.GetConstant(52820) Then
                            Continue For
                        End If

                    Catch ex As Exception

                        ' A failed parent lookup or conversion affects only this row. After
                        ' logging and Recover, the loop continues with the next row.
                        AppHelpers.ErrorLogger.LogException(ex)
                        Dim lastError As Exception = ex
                        parentRow = Nothing
                        AppHelpers.ErrorHandler.Recover()
                        Continue For
                    End Try
                    ' total starts at a constant and gains at most one product per sibling row.
                    Dim total As Double = AppHelpers.EnumLookup.GetConstant(52828)
                    ' Siblings are the HierarchySet rows whose column 46501 equals the parent's
                    ' column 26016 value. Their children's figures are what the total is summed
                    ' from.
                    Dim siblingRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(HierarchySet), AppHelpers.EnumLookup.GetInt(52836)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46501), AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(parentRow, AppHelpers.ManifestDataHolder.GetString2(26016)))))
                    For Each siblingRow As DataRow In siblingRows

                        ' GetChildIds returns Double ids. This loop declares childId As Integer,
                        ' so each id is converted to Integer; for example, 12.0 becomes 12.
                        For Each childId As Integer In GetChildIds(AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(siblingRow, AppHelpers.ManifestDataHolder.GetString2(25774))), mode)
                            ' When mode equals the stored text, only ClassDataSet is read. This
                            ' block always ends with Continue For or Exit For, so the PostingSet
                            ' block below is reached only for other modes.
                            If AppHelpers.StringComparer.CompareString(mode, AppHelpers.ManifestDataHolder.GetString2(45917), AppHelpers.EnumLookup.GetInt(52844) <> 0) = 0 Then

                                ' A child is skipped when ClassDataSet has too few rows for its
                                ' id, or when its value in column 43218 times the sibling's
                                ' multiplier in column 46524 equals the constant. OrElse makes the
                                ' indexed read on the right run only when the count test on the
                                ' left fails.
                                If AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(ClassDataSet), AppHelpers.EnumLookup.GetInt(52848)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43199), AppHelpers.IndexBoxer.ToText(childId))).Length <= AppHelpers.EnumLookup.GetInt(52852) OrElse AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(ClassDataSet), AppHelpers.EnumLookup.GetInt(52856)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43199), AppHelpers.IndexBoxer.ToText(childId)))(AppHelpers.EnumLookup.GetInt(52860)), AppHelpers.ManifestDataHolder.GetString2(43218))))) * AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(siblingRow, AppHelpers.ManifestDataHolder.GetString2(46524))))) = AppHelpers.EnumLookup.GetConstant(52864) Then
                                    Continue For
                                End If

                                ' Adds the child's value times the sibling's multiplier. Exit For
                                ' then stops at the first qualifying child. For example, sibling A
                                ' with children valued 100 and 40 and multiplier 1 adds only 100;
                                ' sibling B with one child valued 50 and multiplier 2 adds 100;
                                ' total ends as the starting constant plus 200.
                                total = total + AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(ClassDataSet), AppHelpers.EnumLookup.GetInt(52872)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43199), AppHelpers.IndexBoxer.ToText(childId)))(AppHelpers.EnumLookup.GetInt(52876)), AppHelpers.ManifestDataHolder.GetString2(43218))))) * AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(siblingRow, AppHelpers.ManifestDataHolder.GetString2(46524)))))
                                Exit For
                            End If


                            ' For any other mode, PostingSet is read instead. A child with no
                            ' PostingSet row adds nothing, and the loop tries the sibling's next
                            ' child.
                            If AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(PostingSet), AppHelpers.EnumLookup.GetInt(52880)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43199), AppHelpers.IndexBoxer.ToText(childId))).Length > AppHelpers.EnumLookup.GetInt(52884) Then


                                ' Same product rule as the ClassDataSet path. Only a product
                                ' different from the constant is added, and adding one ends the
                                ' search for this sibling.
                                If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(PostingSet), AppHelpers.EnumLookup.GetInt(52888)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43199), AppHelpers.IndexBoxer.ToText(childId)))(AppHelpers.EnumLookup.GetInt(52892)), AppHelpers.ManifestDataHolder.GetString2(43218))))) * AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(siblingRow, AppHelpers.ManifestDataHolder.GetString2(46524))))) <> AppHelpers.EnumLookup.GetConstant(52896) Then

                                    total = total + AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(PostingSet), AppHelpers.EnumLookup.GetInt(52904)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43199), AppHelpers.IndexBoxer.ToText(childId)))(AppHelpers.EnumLookup.GetInt(52908)), AppHelpers.ManifestDataHolder.GetString2(43218))))) * AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(siblingRow, AppHelpers.ManifestDataHolder.GetString2(46524)))))
                                    Exit For
                                End If
                            End If

                        Next

                    Next


                    ' Writes the single total for every child of the parent. For example, a total
                    ' of 200 and three children give three writes of 200.
                    For Each childId As Integer In GetChildIds(AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(parentRow, AppHelpers.ManifestDataHolder.GetString2(25774))), mode)

                        ' The mode decides which template pair runs and which data set is
                        ' reloaded, matching the data set the summing loop read for the same mode.
                        If AppHelpers.StringComparer.CompareString(mode, AppHelpers.ManifestDataHolder.GetString2(45917), AppHelpers.EnumLookup.GetInt(52916) <> 0) = 0 Then

                            ' The first command for each child is built from three pieces: a
                            ' template, the child id, and a stored closing text.
                            sql = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45611), AppHelpers.IndexFormatter.ToText(childId), AppHelpers.ManifestDataHolder.GetString2(43345))


                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.AreEqual(WriteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(52920), AppHelpers.EnumLookup.GetInt(52924) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(52928) <> 0) = AppHelpers.EnumLookup.GetInt(52932))) Then
                                Dim answer As Windows.Forms.DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If

                            WriteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetSecurityKey(), AppHelpers.EnumLookup.GetInt(52936))

                            ' Same five-piece pattern as in PostAssetBranch, but with the child id
                            ' and the summed total in place of the row id and the amount.
                            Dim parts As String() = New String(AppHelpers.EnumLookup.GetInt(52940) - 1) {}
                            parts(AppHelpers.EnumLookup.GetInt(52944)) = AppHelpers.ManifestDataHolder.GetString2(46273)
                            parts(AppHelpers.EnumLookup.GetInt(52948)) = AppHelpers.IndexFormatter.ToText(childId)
                            parts(AppHelpers.EnumLookup.GetInt(52952)) = AppHelpers.ManifestDataHolder.GetString2(43338)
                            ' InvariantCulture keeps the total's text free of the user's regional
                            ' decimal separator.
                            parts(AppHelpers.EnumLookup.GetInt(52956)) = total.ToString(System.Globalization.CultureInfo.InvariantCulture)
                            parts(AppHelpers.EnumLookup.GetInt(52960)) = AppHelpers.ManifestDataHolder.GetString2(46171)

                            sql = AppHelpers.ArrayJoiner.JoinValues(parts)


                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.AreEqual(WriteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(52964), AppHelpers.EnumLookup.GetInt(52968) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(52972) <> 0) = AppHelpers.EnumLookup.GetInt(52976))) Then
                                Dim answer As Windows.Forms.DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If


                            WriteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetSecurityKey(), AppHelpers.EnumLookup.GetInt(52980))

                            ' ClassDataSet is rebuilt after the write so that the recursive call
                            ' below, which sums from ClassDataSet in this mode, reads the total
                            ' just written.
                            ClassDataSet = AppHelpers.DataSetFactory.Create()
                            sql = AppHelpers.ManifestDataHolder.GetString2(45062)
                            WriteServer.GetDataSet(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, ClassDataSet, AppHelpers.ManifestDataHolder.GetString2(45131))

                            ' Recurses with the parent's key, so the parent's level is summed
                            ' next. The call sits inside the child loop, so a parent with three
                            ' children triggers three recursive calls. Each of them reads the data
                            ' set reloaded just before it.
                            ApplyAllocations(AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(parentRow, AppHelpers.ManifestDataHolder.GetString2(25774))), command, level, mode)

                        Else


                            ' For other modes, a different template pair is used and PostingSet is
                            ' reloaded, mirroring the summing loop's use of PostingSet for these
                            ' modes.
                            sql = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45526), AppHelpers.IndexFormatter.ToText(childId), AppHelpers.ManifestDataHolder.GetString2(43345))

                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.AreEqual(WriteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(52984), AppHelpers.EnumLookup.GetInt(52988) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(52992) <> 0) = AppHelpers.EnumLookup.GetInt(52996))) Then
                                Dim answer As Windows.Forms.DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If


                            WriteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetSecurityKey(), AppHelpers.EnumLookup.GetInt(53000))

                            Dim parts As String() = New String(AppHelpers.EnumLookup.GetInt(53004) - 1) {}
                            parts(AppHelpers.EnumLookup.GetInt(53008)) = AppHelpers.ManifestDataHolder.GetString2(46066)
                            parts(AppHelpers.EnumLookup.GetInt(53012)) = AppHelpers.IndexFormatter.ToText(childId)
                            parts(AppHelpers.EnumLookup.GetInt(53016)) = AppHelpers.ManifestDataHolder.GetString2(43338)
                            parts(AppHelpers.EnumLookup.GetInt(53020)) = total.ToString(System.Globalization.CultureInfo.InvariantCulture)
                            parts(AppHelpers.EnumLookup.GetInt(53024)) = AppHelpers.ManifestDataHolder.GetString2(46171)

                            sql = AppHelpers.ArrayJoiner.JoinValues(parts)

                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.AreEqual(WriteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(53028), AppHelpers.EnumLookup.GetInt(53032) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(53036) <> 0) = AppHelpers.EnumLookup.GetInt(53040))) Then
                                Dim answer As Windows.Forms.DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If


                            ' PostingSet is rebuilt before recursing, because the next level sums
                            ' from PostingSet for this mode.
                            PostingSet = AppHelpers.DataSetFactory.Create()
                            WriteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetSecurityKey(), AppHelpers.EnumLookup.GetInt(53044))
                            sql = AppHelpers.ManifestDataHolder.GetString2(44984)

                            WriteServer.GetDataSet(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, PostingSet, AppHelpers.ManifestDataHolder.GetString2(45037))

                            ' Same upward recursion as in the other mode, run once per child
                            ' written.
                            ApplyAllocations(AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(parentRow, AppHelpers.ManifestDataHolder.GetString2(25774))), command, level, mode)

                        End If

                    Next

                Next

            Catch ex As Exception

                ' An exception outside the per-row parent lookup ends this call after logging and
                ' Recover. Rows not yet processed at this level are left unwritten, and the caller
                ' carries on.
                AppHelpers.ErrorLogger.LogException(ex)
                Dim lastError As Exception = ex
                AppHelpers.ErrorHandler.Recover()
            End Try

        ElseIf level = AppHelpers.TextNumberParser.ToInt(AppHelpers.AppSettings.Current) Then

            Try
                ' The Current level selects by the same key and LastAlternatePeriod filter as the
                ' Original level.
                Dim rows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(HierarchySet), AppHelpers.EnumLookup.GetInt(53052)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45226), assetKey, AppHelpers.ManifestDataHolder.GetString2(45892), AppHelpers.IndexFormatter.ToText(LastAlternatePeriod)))

                For Each row As DataRow In rows
                    Dim parentRow As DataRow
                    Try
                        ' Same parent lookup and stop rule as above: a missing parent or a parent
                        ' link equal to either constant skips the row.
                        parentRow = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(HierarchySet), AppHelpers.EnumLookup.GetInt(53060)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46450), AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(46484)))))(AppHelpers.EnumLookup.GetInt(53064))
                        If AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(parentRow, AppHelpers.ManifestDataHolder.GetString2(46484)))))) = AppHelpers.EnumLookup.GetConstant(53068) Or AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(parentRow, AppHelpers.ManifestDataHolder.GetString2(46484)))))) = AppHelpers.EnumLookup.GetConstant(53076) Then

                            Continue For
                        End If

                    Catch ex As Exception
                        AppHelpers.ErrorLogger.LogException(ex)

                        Dim lastError As Exception = ex
                        parentRow = Nothing
                        AppHelpers.ErrorHandler.Recover()
                        Continue For
                    End Try

                    ' total again starts from a constant and collects at most one product per
                    ' sibling.
                    Dim total As Double = AppHelpers.EnumLookup.GetConstant(53084)

                    Dim siblingRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(HierarchySet), AppHelpers.EnumLookup.GetInt(53092)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46501), AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(parentRow, AppHelpers.ManifestDataHolder.GetString2(26016)))))
                    For Each siblingRow As DataRow In siblingRows

                        For Each childId As Integer In GetChildIds(AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(siblingRow, AppHelpers.ManifestDataHolder.GetString2(25774))), mode)
                            ' Summing happens only when mode differs from the stored text. When it
                            ' is equal, total keeps its starting value and the write loop below
                            ' skips every child, so nothing is written at this level.
                            If AppHelpers.StringComparer.CompareString(mode, AppHelpers.ManifestDataHolder.GetString2(45917), AppHelpers.EnumLookup.GetInt(53100) <> 0) <> 0 Then

                                ' At this level the child must have a ClassDataSet row; there is
                                ' no PostingSet fallback as in the Original branch.
                                If AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(ClassDataSet), AppHelpers.EnumLookup.GetInt(53104)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43199), AppHelpers.IndexBoxer.ToText(childId))).Length > AppHelpers.EnumLookup.GetInt(53108) Then
                                    If AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(ClassDataSet), AppHelpers.EnumLookup.GetInt(53112)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43199), AppHelpers.IndexBoxer.ToText(childId)))(AppHelpers.EnumLookup.GetInt(53116)), AppHelpers.ManifestDataHolder.GetString2(43218))))) * AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(siblingRow, AppHelpers.ManifestDataHolder.GetString2(46524))))) <> AppHelpers.EnumLookup.GetConstant(53120) Then

                                        ' Adds the product for the first qualifying child of the
                                        ' sibling, then moves on to the next sibling.
                                        total = total + AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(ClassDataSet), AppHelpers.EnumLookup.GetInt(53128)), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43199), AppHelpers.IndexBoxer.ToText(childId)))(AppHelpers.EnumLookup.GetInt(53132)), AppHelpers.ManifestDataHolder.GetString2(43218))))) * AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(siblingRow, AppHelpers.ManifestDataHolder.GetString2(46524)))))
                                        Exit For
                                    End If
                                End If
                            End If
                        Next

                    Next

                    ' The write loop runs over the parent's children with the same mode test as
                    ' the summing loop above.
                    For Each childId As Integer In GetChildIds(AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(parentRow, AppHelpers.ManifestDataHolder.GetString2(25774))), mode)

                        If AppHelpers.StringComparer.CompareString(mode, AppHelpers.ManifestDataHolder.GetString2(45917), AppHelpers.EnumLookup.GetInt(53140) <> 0) <> 0 Then
                            ' Uses the same ClassDataSet template pair as the Original branch's
                            ' stored-text mode, even though this branch handles the other modes.
                            sql = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45611), AppHelpers.IndexFormatter.ToText(childId), AppHelpers.ManifestDataHolder.GetString2(43345))


                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.AreEqual(WriteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(53144), AppHelpers.EnumLookup.GetInt(53148) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(53152) <> 0) = AppHelpers.EnumLookup.GetInt(53156))) Then
                                Dim answer As Windows.Forms.DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If


                            WriteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetSecurityKey(), AppHelpers.EnumLookup.GetInt(53160))

                            Dim parts As String() = New String(AppHelpers.EnumLookup.GetInt(53164) - 1) {}
                            parts(AppHelpers.EnumLookup.GetInt(53168)) = AppHelpers.ManifestDataHolder.GetString2(46273)
                            parts(AppHelpers.EnumLookup.GetInt(53172)) = AppHelpers.IndexFormatter.ToText(childId)
                            parts(AppHelpers.EnumLookup.GetInt(53176)) = AppHelpers.ManifestDataHolder.GetString2(43338)
                            ' The summed total is written for each child, formatted with
                            ' InvariantCulture.
                            parts(AppHelpers.EnumLookup.GetInt(53180)) = total.ToString(System.Globalization.CultureInfo.InvariantCulture)
                            parts(AppHelpers.EnumLookup.GetInt(53184)) = AppHelpers.ManifestDataHolder.GetString2(46171)

                            sql = AppHelpers.ArrayJoiner.JoinValues(parts)

                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndValues(AppHelpers.OperatorEqualityComparer.AreEqual(WriteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(53188), AppHelpers.EnumLookup.GetInt(53192) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(53196) <> 0) = AppHelpers.EnumLookup.GetInt(53200))) Then
                                Dim answer As Windows.Forms.DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If


                            ' ClassDataSet is rebuilt before recursing, so the next level reads
                            ' the new totals.
                            ClassDataSet = AppHelpers.DataSetFactory.Create()
                            WriteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetSecurityKey(), AppHelpers.EnumLookup.GetInt(53204))
                            sql = AppHelpers.ManifestDataHolder.GetString2(45062)
                            WriteServer.GetDataSet(AppHelpers.AppSettings.Connection, sql, AppHelpers.AppSettings.ConnectionStatus, ClassDataSet, AppHelpers.ManifestDataHolder.GetString2(45131))

                            ' Recurses with the parent's key at the same Current level, once per
                            ' child written.
                            ApplyAllocations(AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(parentRow, AppHelpers.ManifestDataHolder.GetString2(25774))), command, level, mode)

                        End If

                    Next


                Next

            Catch ex As Exception
                ' Logs the exception and recovers. The remaining rows at this level are skipped.
                AppHelpers.ErrorLogger.LogException(ex)
                Dim lastError As Exception = ex
                AppHelpers.ErrorHandler.Recover()
            End Try

        End If

    End Sub
    ''' <summary>
    ''' Returns the numeric ids (column 26016, stored as Double) of the _assetData rows for assetKey
    ''' at LastPeriod. The rows are split by whether their text column contains the stored text from
    ''' GetString2(46543). With mode equal to that text, only the rows that contain it are returned;
    ''' with any other mode, including the empty default, only the rest are returned. For example,
    ''' rows X (containing the text) and Y give [X] for that mode and [Y] for any other.
    ''' </summary>
    Private Function GetChildIds(ByVal assetKey As String, Optional ByVal mode As String = "") As ArrayList

        Try
            ' Assigning to the function name sets the return value up front, so a key with no
            ' matching rows returns an empty list rather than Nothing.
            GetChildIds = AppHelpers.ListFactory.CreateStyle()


            If AppHelpers.StringComparer.CompareString(mode, AppHelpers.ManifestDataHolder.GetString2(46543), AppHelpers.EnumLookup.GetInt(53212) <> 0) = 0 Then

                Dim table As DataTable = AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53216))
                ' The filter is joined from five pieces: a column text, assetKey inserted as
                ' given, a connector text, LastPeriod and a closing text. The hierarchy lookups
                ' use LastAlternatePeriod instead.
                Dim parts As String() = New String(AppHelpers.EnumLookup.GetInt(53220) - 1) {}
                parts(AppHelpers.EnumLookup.GetInt(53224)) = AppHelpers.ManifestDataHolder.GetString2(45226)
                parts(AppHelpers.EnumLookup.GetInt(53228)) = assetKey
                parts(AppHelpers.EnumLookup.GetInt(53232)) = AppHelpers.ManifestDataHolder.GetString2(46588)
                parts(AppHelpers.EnumLookup.GetInt(53236)) = AppHelpers.IndexBoxer.ToText(LastPeriod)
                parts(AppHelpers.EnumLookup.GetInt(53240)) = AppHelpers.ManifestDataHolder.GetString2(46627)

                Dim rows As DataRow() = AppHelpers.RowSelector2.Select(table, AppHelpers.ArrayJoiner.JoinValues(parts))

                For Each row As DataRow In rows

                    ' The column value is normalised before the containment test, so both branches
                    ' judge rows on the same normalised text.
                    If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(45964)))), AppHelpers.ManifestDataHolder.GetString2(46543)) Then
                        ' Each id is added as a Double. Callers iterate the list As Integer, so
                        ' the values are converted when read.
                        Dim index As Integer = AppHelpers.ListIndexer.Add(GetChildIds, AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(26016)))))
                    End If

                Next
            Else
                ' Builds the same filter as the other branch, so both modes start from the same
                ' row set and only the containment test differs.
                Dim table As DataTable = AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53252))
                Dim parts As String() = New String(AppHelpers.EnumLookup.GetInt(53256) - 1) {}
                parts(AppHelpers.EnumLookup.GetInt(53260)) = AppHelpers.ManifestDataHolder.GetString2(45226)
                parts(AppHelpers.EnumLookup.GetInt(53264)) = assetKey
                parts(AppHelpers.EnumLookup.GetInt(53268)) = AppHelpers.ManifestDataHolder.GetString2(46588)
                parts(AppHelpers.EnumLookup.GetInt(53272)) = AppHelpers.IndexBoxer.ToText(LastPeriod)
                parts(AppHelpers.EnumLookup.GetInt(53276)) = AppHelpers.ManifestDataHolder.GetString2(46627)

                Dim rows As DataRow() = AppHelpers.RowSelector2.Select(table, AppHelpers.ArrayJoiner.JoinValues(parts))

                For Each row As DataRow In rows

                    ' The negated test makes this branch return exactly the rows the other branch
                    ' would leave out.
                    If Not AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(45964)))), AppHelpers.ManifestDataHolder.GetString2(46543)) Then
                        Dim index As Integer = AppHelpers.ListIndexer.Add(GetChildIds, AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(26016)))))
                    End If

                Next

            End If


        Catch ex As Exception
            AppHelpers.ErrorLogger.LogException(ex)
            Dim lastError As Exception = ex
            ' On any exception a fresh empty list replaces whatever was collected. Callers' For
            ' Each loops then do nothing rather than working on a partial list.
            GetChildIds = AppHelpers.ListFactory.CreateStyle()
            AppHelpers.ErrorHandler.Recover()

        End Try

    End Function



End Class
