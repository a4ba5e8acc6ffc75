' Reads concept rows from tables held in _acquisitionData and, for a chosen concept, runs
' non-query statements through _remoteServer3. CollectValues filters a table by an element name
' and _codeColumn and returns the numeric ids of the matching rows, split by whether a key column
' contains a marker string. ApplyAdjustment asks LookupValue for a concept and an ExecutionFlag,
' then selects that concept's rows. For each qualifying row it runs two statements built from the
' row id and the amount, then reloads _summaryDataSet. After each row, unless firm_str matches a
' fixed string, SyncAssetTree is called with the row's text column, cmd and the flag.
Partial Public Class Frm_TangibleAsstets
    Inherits System.Windows.Forms.Form

#Region "Global Declaration"
#End Region

#Region "Create Tree Nodes"

#Region "insert child into role table"

    ''' <summary>
    ''' Returns boxed Double ids from the rows whose filter matches XBRLElement and _codeColumn. The
    ''' condition argument picks both the looked-up table index and which rows are kept: when it
    ''' equals the marker string, rows whose normalised key contains that marker; otherwise rows
    ''' whose key lacks it. Example: a matching row with id 12 and the marker in its key yields 12.0
    ''' in the first mode and nothing in the second.
    ''' </summary>
    Private Function CollectValues(ByVal XBRLElement As String, Optional ByVal condition As String = "") As ArrayList
        Dim arr_ChildNodes As ArrayList
        Try
            ' The list starts empty, so a filter that selects no rows returns an empty list rather
            ' than Nothing.
            arr_ChildNodes = AppHelpers.ListFactory.CreateStyle()
            ' The case mode of this comparison comes from a looked-up flag rather than being fixed
            ' here.
            If AppHelpers.StringComparer.CompareString(condition, AppHelpers.ManifestDataHolder.GetString2(46543), AppHelpers.EnumLookup.GetInt(40504) <> 0) = 0 Then
                Dim dt_ConceptCHilds As DataTable = AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_acquisitionData), AppHelpers.EnumLookup.GetInt(40508))
                ' The filter is five pieces joined in order: a fixed prefix, the element name, a
                ' fixed middle, the formatted _codeColumn and a fixed suffix.
                Dim whereconditons(AppHelpers.EnumLookup.GetInt(40512) - 1) As String
                whereconditons(AppHelpers.EnumLookup.GetInt(40516)) = AppHelpers.ManifestDataHolder.GetString2(45226)
                whereconditons(AppHelpers.EnumLookup.GetInt(40520)) = XBRLElement
                whereconditons(AppHelpers.EnumLookup.GetInt(40524)) = AppHelpers.ManifestDataHolder.GetString2(46588)
                whereconditons(AppHelpers.EnumLookup.GetInt(40528)) = AppHelpers.IndexBoxer.FormatIndex(_codeColumn)
                whereconditons(AppHelpers.EnumLookup.GetInt(40532)) = AppHelpers.ManifestDataHolder.GetString2(46627)
                Dim row_ConceptCHilds As DataRow() = AppHelpers.RowSelector2.Select(dt_ConceptCHilds, AppHelpers.ArrayJoiner.JoinValues(whereconditons))

                ' The upper bound is the last selected row index; the start and step come from
                ' lookups.
                For intConceptCHild As Integer = AppHelpers.EnumLookup.GetInt(40536) To row_ConceptCHilds.Length - 1 Step AppHelpers.EnumLookup.GetInt(40540)
                    Dim drConceptCHild As DataRow = row_ConceptCHilds(intConceptCHild)

                    ' The key goes through ToKey and Normalize before the substring test, so
                    ' differences that Normalize removes do not change which rows are kept.
                    If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(drConceptCHild, AppHelpers.ManifestDataHolder.GetString2(45964)))), AppHelpers.ManifestDataHolder.GetString2(46543)) Then
                        ' Each id goes through ToDouble, so a null or non-numeric id column throws
                        ' and lands in the catch below.
                        Dim intindex As Integer = AppHelpers.ListIndexer.Add(arr_ChildNodes, CObj(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(drConceptCHild, AppHelpers.ManifestDataHolder.GetString2(26016))))))
                    End If

                Next
            Else
                ' Same filter and id extraction as above, run against the table index looked up
                ' for this mode.
                Dim dt_ConceptCHilds As DataTable = AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_acquisitionData), AppHelpers.EnumLookup.GetInt(40544))
                Dim whereconditons(AppHelpers.EnumLookup.GetInt(40548) - 1) As String
                whereconditons(AppHelpers.EnumLookup.GetInt(40552)) = AppHelpers.ManifestDataHolder.GetString2(45226)
                whereconditons(AppHelpers.EnumLookup.GetInt(40556)) = XBRLElement
                whereconditons(AppHelpers.EnumLookup.GetInt(40560)) = AppHelpers.ManifestDataHolder.GetString2(46588)
                whereconditons(AppHelpers.EnumLookup.GetInt(40564)) = AppHelpers.IndexBoxer.FormatIndex(_codeColumn)
                whereconditons(AppHelpers.EnumLookup.GetInt(40568)) = AppHelpers.ManifestDataHolder.GetString2(46627)
                Dim row_ConceptCHilds As DataRow() = AppHelpers.RowSelector2.Select(dt_ConceptCHilds, AppHelpers.ArrayJoiner.JoinValues(whereconditons))

                For intConceptCHild As Integer = AppHelpers.EnumLookup.GetInt(40572) To row_ConceptCHilds.Length - 1 Step AppHelpers.EnumLookup.GetInt(40576)
                    Dim drConceptCHild As DataRow = row_ConceptCHilds(intConceptCHild)

                    ' Negated test: here only rows whose normalised key lacks the marker are kept,
                    ' the opposite of the first mode.
                    If Not AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(drConceptCHild, AppHelpers.ManifestDataHolder.GetString2(45964)))), AppHelpers.ManifestDataHolder.GetString2(46543)) Then
                        Dim intindex As Integer = AppHelpers.ListIndexer.Add(arr_ChildNodes, CObj(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(drConceptCHild, AppHelpers.ManifestDataHolder.GetString2(26016))))))
                    End If

                Next
            End If

        Catch ex As Exception
            AppHelpers.ErrorLogger.LogException(ex)
            ' On any failure the partial list is discarded and a fresh empty one is returned, so
            ' callers get either every qualifying id or none.
            arr_ChildNodes = AppHelpers.ListFactory.CreateStyle()
            AppHelpers.ErrorHandler.Recover()
        End Try
        Return arr_ChildNodes
    End Function
#End Region

#End Region

#Region "Insert Data into DB"
    ''' <summary>
    ''' local_str is a Double amount despite its name, and it is formatted into the second statement
    ''' for each row. cmd is only forwarded to SyncAssetTree. Nothing runs against the database
    ''' unless LookupValue leaves a non-empty strConcept.
    ''' </summary>
    Private Sub ApplyAdjustment(ByVal local_str As Double, ByVal firm_str As String, ByVal message_str As String, ByRef cmd As OleDbCommand, ByVal strColumnlocal As String)
        ' Starts empty; an empty flag after LookupValue is handled the same as the second flag
        ' value tested in the ElseIf below.
        Dim ExecutionFlag As String = ""
        Try
            ' The connection is initialised once up front from the connection string, the company
            ' id and the company number; some later steps initialise it again before executing.
            _remoteServer3.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetCompanyNumber(), AppHelpers.EnumLookup.GetInt(40580))

            Dim strSQL As String
            Dim strConcept As String = ""
            ' strConcept and ExecutionFlag are read back after this call; if strConcept is still
            ' empty, the rest of the method is skipped.
            LookupValue(firm_str, message_str, strColumnlocal, strConcept, ExecutionFlag)

            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(strConcept), "", AppHelpers.EnumLookup.GetInt(40584) <> 0) <> 0 Then

                ' Selects the concept's rows with a condition built from strConcept and
                ' _codeColumn; each row drives one round of statements.
                Dim rowConcepts As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_acquisitionData), AppHelpers.EnumLookup.GetInt(40588)), AppHelpers.FilterBuilder2.BuildCondition(AppHelpers.ManifestDataHolder.GetString2(45226), strConcept, AppHelpers.ManifestDataHolder.GetString2(45892), AppHelpers.IndexFormatter.ToText(_codeColumn)))

                For intCount As Integer = AppHelpers.EnumLookup.GetInt(40592) To rowConcepts.Length - 1 Step AppHelpers.EnumLookup.GetInt(40748)
                    Dim rowConcept As DataRow = rowConcepts(intCount)

                    ' ExecutionFlag decides which rows get statements. With the first flag value,
                    ' only rows whose key contains that same value qualify; with the second value
                    ' or an empty flag, only rows whose key lacks it. Any other flag runs no SQL
                    ' but still reaches SyncAssetTree. Unlike CollectValues, the key is not
                    ' normalised here.
                    If AppHelpers.StringComparer.CompareString(ExecutionFlag, AppHelpers.ManifestDataHolder.GetString2(45917), AppHelpers.EnumLookup.GetInt(40596) <> 0) = 0 Then
                        If AppHelpers.StringMatcher.Contains(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(rowConcept, AppHelpers.ManifestDataHolder.GetString2(45964))), AppHelpers.ManifestDataHolder.GetString2(45917)) Then
                            ' First statement: a template filled with the row's id, so id 7 gives
                            ' the template carrying the formatted 7.
                            strSQL = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46176), AppHelpers.DoubleFormatter.Format(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rowConcept, AppHelpers.ManifestDataHolder.GetString2(26016))))))
                            ' The execute result is compared with a looked-up value, and
                            ' ConnectionStatus with the empty string. When the combined outcome is
                            ' false, the status text is shown, and the method still goes on to the
                            ' next statement.
                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.Combine(AppHelpers.OperatorEqualityComparer.AreEqual(_remoteServer3.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, strSQL, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(40600), AppHelpers.EnumLookup.GetInt(40604) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(40608) <> 0) = AppHelpers.EnumLookup.GetInt(40612))) Then
                                AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If
                            _remoteServer3.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetCompanyNumber(), AppHelpers.EnumLookup.GetInt(40616))
                            ' The second statement is five joined pieces: fixed text, the row id,
                            ' fixed text, local_str and fixed text. Example: id 7 and amount
                            ' 1500.5 place both formatted numbers in those two slots.
                            Dim arr_SqlParts(AppHelpers.EnumLookup.GetInt(40620) - 1) As String
                            arr_SqlParts(AppHelpers.EnumLookup.GetInt(40624)) = AppHelpers.ManifestDataHolder.GetString2(46273)
                            arr_SqlParts(AppHelpers.EnumLookup.GetInt(40628)) = AppHelpers.DoubleFormatter.Format(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rowConcept, AppHelpers.ManifestDataHolder.GetString2(26016)))))
                            arr_SqlParts(AppHelpers.EnumLookup.GetInt(40632)) = AppHelpers.ManifestDataHolder.GetString2(43338)
                            arr_SqlParts(AppHelpers.EnumLookup.GetInt(40636)) = AppHelpers.DoubleFormatter.Format(local_str)
                            arr_SqlParts(AppHelpers.EnumLookup.GetInt(40640)) = AppHelpers.ManifestDataHolder.GetString2(46171)
                            strSQL = AppHelpers.ArrayJoiner.JoinValues(arr_SqlParts)
                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.Combine(AppHelpers.OperatorEqualityComparer.AreEqual(_remoteServer3.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, strSQL, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(40644), AppHelpers.EnumLookup.GetInt(40648) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(40652) <> 0) = AppHelpers.EnumLookup.GetInt(40656))) Then
                                AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If
                            ' A new dataset replaces the field before the reload, so the table
                            ' filled below holds only this query's rows instead of adding to an
                            ' earlier set.
                            _summaryDataSet = AppHelpers.DataSetFactory.Create()
                            strSQL = AppHelpers.ManifestDataHolder.GetString2(45062)
                            _remoteServer3.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetCompanyNumber(), AppHelpers.EnumLookup.GetInt(40660))
                            ' The reload runs once for each qualifying row, so three qualifying
                            ' rows run the summary query three times.
                            _remoteServer3.GetDataSet(AppHelpers.AppSettings.Connection, strSQL, AppHelpers.AppSettings.ConnectionStatus, _summaryDataSet, AppHelpers.ManifestDataHolder.GetString2(45131))
                        End If
                    ElseIf AppHelpers.StringComparer.CompareString(ExecutionFlag, AppHelpers.ManifestDataHolder.GetString2(46394), AppHelpers.EnumLookup.GetInt(40664) <> 0) = AppHelpers.EnumLookup.GetInt(40668) Or AppHelpers.StringComparer.CompareString(ExecutionFlag, "", AppHelpers.EnumLookup.GetInt(40672) <> 0) = AppHelpers.EnumLookup.GetInt(40676) Then
                        ' Mirror of the branch above: the same two statements and reload, but for
                        ' rows whose key lacks the marker.
                        If Not AppHelpers.StringMatcher.Contains(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(rowConcept, AppHelpers.ManifestDataHolder.GetString2(45964))), AppHelpers.ManifestDataHolder.GetString2(45917)) Then
                            strSQL = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46176), AppHelpers.DoubleFormatter.Format(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rowConcept, AppHelpers.ManifestDataHolder.GetString2(26016))))))
                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.Combine(AppHelpers.OperatorEqualityComparer.AreEqual(_remoteServer3.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, strSQL, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(40680), AppHelpers.EnumLookup.GetInt(40684) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(40688) <> 0) = AppHelpers.EnumLookup.GetInt(40692))) Then
                                AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If
                            Dim arr_SqlParts(AppHelpers.EnumLookup.GetInt(40696) - 1) As String
                            arr_SqlParts(AppHelpers.EnumLookup.GetInt(40700)) = AppHelpers.ManifestDataHolder.GetString2(46273)
                            arr_SqlParts(AppHelpers.EnumLookup.GetInt(40704)) = AppHelpers.DoubleFormatter.Format(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(rowConcept, AppHelpers.ManifestDataHolder.GetString2(26016)))))
                            arr_SqlParts(AppHelpers.EnumLookup.GetInt(40708)) = AppHelpers.ManifestDataHolder.GetString2(43338)
                            arr_SqlParts(AppHelpers.EnumLookup.GetInt(40712)) = AppHelpers.DoubleFormatter.Format(local_str)
                            arr_SqlParts(AppHelpers.EnumLookup.GetInt(40716)) = AppHelpers.ManifestDataHolder.GetString2(46171)
                            strSQL = AppHelpers.ArrayJoiner.JoinValues(arr_SqlParts)
                            ' In this branch the connection is initialised again only between
                            ' building and running the second statement. The first statement uses
                            ' the connection as left by the top of the method or by the previous
                            ' row.
                            _remoteServer3.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetCompanyNumber(), AppHelpers.EnumLookup.GetInt(40720))
                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.Combine(AppHelpers.OperatorEqualityComparer.AreEqual(_remoteServer3.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, strSQL, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(40724), AppHelpers.EnumLookup.GetInt(40728) <> 0), AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(40732) <> 0) = AppHelpers.EnumLookup.GetInt(40736))) Then
                                AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If
                            _summaryDataSet = AppHelpers.DataSetFactory.Create()
                            strSQL = AppHelpers.ManifestDataHolder.GetString2(45062)
                            _remoteServer3.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetCompanyNumber(), AppHelpers.EnumLookup.GetInt(40740))
                            _remoteServer3.GetDataSet(AppHelpers.AppSettings.Connection, strSQL, AppHelpers.AppSettings.ConnectionStatus, _summaryDataSet, AppHelpers.ManifestDataHolder.GetString2(45131))
                        End If
                    End If

                    ' Runs for every selected row, whatever the flag and whether any SQL ran,
                    ' unless firm_str equals the fixed string.
                    If AppHelpers.StringComparer.CompareString(firm_str, AppHelpers.ManifestDataHolder.GetString2(46429), AppHelpers.EnumLookup.GetInt(40744) <> 0) <> 0 Then
                        ' Passes the row's text column, cmd, the current setting converted to an
                        ' integer, and ExecutionFlag.
                        SyncAssetTree(AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(rowConcept, AppHelpers.ManifestDataHolder.GetString2(25774))), cmd, AppHelpers.CodeConverter.ToInt(AppHelpers.AppSettings.Current), ExecutionFlag)
                    End If
                Next
            End If

        Catch ex As Exception
            ' Statements executed before an exception are not undone here. The handler only logs
            ' and calls Recover, and the remaining rows are skipped.
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try
    End Sub

#End Region
End Class
