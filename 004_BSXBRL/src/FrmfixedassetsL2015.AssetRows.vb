' Reads and writes asset figures for FrmfixedassetsL2015, using the DataSet held in _assetData and
' the WriteServer connection. GetRowValues picks rows for one component and the current AssetId
' from one of two tables. It splits those rows by whether a key field contains a looked-up marker
' and collects one column as doubles. ApplyAssetUpdates resolves a search value through
' LookupAssetValue and walks the matching mapping rows. For each row that qualifies it runs two
' statements, reloads ClassDataSet and passes the row on to ApplyAllocations. Both methods need
' AssetId and _assetData set beforehand, and both log exceptions and carry on.
Imports System.Data.OleDb
Partial Public Class FrmfixedassetsL2015
    Inherits Form
    ''' <summary>
    ''' Returns one Double per matching row, in the order the selection returns the rows. The
    ''' closing argument only decides which table is read and whether marker rows are kept or
    ''' dropped.
    ''' </summary>
    Private Function GetRowValues(ByVal ComponentName As String, Optional ByVal closing As String = "") As ArrayList
        Dim Total_DCdatarows As ArrayList
        Try
            ' The list is created before any lookup, so the method returns a list even when no
            ' rows match.
            Total_DCdatarows = AppHelpers.ListFactory.CreateStyle()
            ' The same looked-up string is used twice: here it is compared with closing, and in
            ' the loop it is searched for inside each row's key field. The third argument comes
            ' from a lookup and sets the comparison mode.
            If AppHelpers.StringComparer.CompareString(closing, AppHelpers.ManifestDataHolder.GetString2(46543), AppHelpers.EnumLookup.GetInt(53288) <> 0) = 0 Then
                Dim dtable As DataTable = AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53292))
                ' The five filter parts are joined with no separator, so the pieces themselves
                ' must carry any operators and quoting. ComponentName and the text of AssetId are
                ' placed between fixed fragments.
                Dim _colnames(AppHelpers.EnumLookup.GetInt(53296) - 1) As String
                _colnames(AppHelpers.EnumLookup.GetInt(53300)) = AppHelpers.ManifestDataHolder.GetString2(45226)
                _colnames(AppHelpers.EnumLookup.GetInt(53304)) = ComponentName
                _colnames(AppHelpers.EnumLookup.GetInt(53308)) = AppHelpers.ManifestDataHolder.GetString2(46588)
                _colnames(AppHelpers.EnumLookup.GetInt(53312)) = AppHelpers.IndexBoxer.ToText(AssetId)
                _colnames(AppHelpers.EnumLookup.GetInt(53316)) = AppHelpers.ManifestDataHolder.GetString2(46627)
                ' The joined text is used as a DataTable row filter, so a ComponentName containing
                ' filter syntax changes which rows match.
                Dim rows As DataRow() = AppHelpers.RowSelector2.Select(dtable, AppHelpers.ArrayJoiner.JoinValues(_colnames))
                Dim iCount As Integer
                ' Both the loop start and the step come from lookups rather than literals, so
                ' which rows are visited depends on those values.
                For iCount = AppHelpers.EnumLookup.GetInt(53320) To rows.Length - 1 Step AppHelpers.EnumLookup.GetInt(53324)
                    Dim dr1 As DataRow = rows(iCount)
                    ' In this branch a row is kept only when its normalized key field contains the
                    ' marker. The else branch applies the inverse test, so together the two
                    ' branches split rows into two disjoint sets.
                    If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(dr1, AppHelpers.ManifestDataHolder.GetString2(45964)))), AppHelpers.ManifestDataHolder.GetString2(46543)) Then

                        ' The column value is unwrapped and converted to Double before it is
                        ' added. A value that cannot be converted throws, and the catch block then
                        ' discards everything collected so far.
                        Dim temp As Integer = AppHelpers.ListIndexer.Add(Total_DCdatarows, AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(dr1, AppHelpers.ManifestDataHolder.GetString2(26016)))))

                    End If
                Next
            Else
                ' This branch reads a different table index but builds the same five-part filter,
                ' with ComponentName and AssetId in the same slots.
                Dim dtable As DataTable = AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53328))
                Dim _colnames(AppHelpers.EnumLookup.GetInt(53332) - 1) As String
                _colnames(AppHelpers.EnumLookup.GetInt(53336)) = AppHelpers.ManifestDataHolder.GetString2(45226)
                _colnames(AppHelpers.EnumLookup.GetInt(53340)) = ComponentName
                _colnames(AppHelpers.EnumLookup.GetInt(53344)) = AppHelpers.ManifestDataHolder.GetString2(46588)
                _colnames(AppHelpers.EnumLookup.GetInt(53348)) = AppHelpers.IndexBoxer.ToText(AssetId)
                _colnames(AppHelpers.EnumLookup.GetInt(53352)) = AppHelpers.ManifestDataHolder.GetString2(46627)
                Dim rows As DataRow() = AppHelpers.RowSelector2.Select(dtable, AppHelpers.ArrayJoiner.JoinValues(_colnames))
                Dim iCount As Integer
                For iCount = AppHelpers.EnumLookup.GetInt(53356) To rows.Length - 1 Step AppHelpers.EnumLookup.GetInt(53360)
                    Dim dr1 As DataRow = rows(iCount)
                    ' The marker test is negated here, so this branch collects the rows the first
                    ' branch would skip.
                    If Not AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(dr1, AppHelpers.ManifestDataHolder.GetString2(45964)))), AppHelpers.ManifestDataHolder.GetString2(46543)) Then

                        Dim temp As Integer = AppHelpers.ListIndexer.Add(Total_DCdatarows, AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(dr1, AppHelpers.ManifestDataHolder.GetString2(26016)))))

                    End If
                Next
            End If
        Catch ex As Exception
            AppHelpers.ErrorLogger.LogException(ex)
            ' The partly filled list is replaced with a new one, so a failure part-way through
            ' never returns a partial set of values.
            Total_DCdatarows = AppHelpers.ListFactory.CreateStyle()
            AppHelpers.ErrorHandler.Recover()
        End Try
        ' Callers get no signal of failure beyond what ErrorLogger and ErrorHandler record.
        Return Total_DCdatarows
    End Function
    ''' <summary>
    ''' Property_name is a Double and is written into the second statement of each qualifying row.
    ''' cmd is passed on by reference to ApplyAllocations, and closing is used only by
    ''' LookupAssetValue.
    ''' </summary>
    Private Sub ApplyAssetUpdates(ByVal Property_name As Double, ByVal Scheme_Component As String, ByVal component As String, ByRef cmd As OleDbCommand, ByVal closing As String)
        ' Starts empty, and the branch chosen for each mapping row depends on what it holds after
        ' LookupAssetValue.
        Dim SCHEME_COMPONENT_Value As String = ""


        Try
            ' The connection is initialised before the lookup, and again before most later
            ' statements, from the connection string, company id and database password.
            WriteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetDbPassword(), AppHelpers.EnumLookup.GetInt(53364))
            Dim SqlString As String
            Dim Search_Result As String = ""
            ' Search_Result and SCHEME_COMPONENT_Value are handed to LookupAssetValue, and all
            ' later steps depend on what they hold once it returns.
            LookupAssetValue(Scheme_Component, component, closing, Search_Result, SCHEME_COMPONENT_Value)

            ' When Search_Result is still empty nothing is selected or written and the method ends
            ' silently.
            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(Search_Result), "", AppHelpers.EnumLookup.GetInt(53368) <> 0) <> 0 Then
                ' Mapping rows are chosen by a filter built from Search_Result and the formatted
                ' AssetId.
                Dim mapRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_assetData), AppHelpers.EnumLookup.GetInt(53372)),
                                                                           AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45226), Search_Result, AppHelpers.ManifestDataHolder.GetString2(45892), AppHelpers.IndexFormatter.ToText(AssetId)))

                ' Each mapping row is handled independently; a database failure for one row shows
                ' a message but does not stop the loop.
                For iCount As Integer = AppHelpers.EnumLookup.GetInt(53376) To mapRows.Length - 1 Step AppHelpers.EnumLookup.GetInt(53532)
                    Dim Row As DataRow = mapRows(iCount)

                    ' The first branch runs when SCHEME_COMPONENT_Value equals the marker string,
                    ' and it then handles only rows whose key field also contains that marker.
                    If AppHelpers.StringComparer.CompareString(SCHEME_COMPONENT_Value, AppHelpers.ManifestDataHolder.GetString2(45917), AppHelpers.EnumLookup.GetInt(53380) <> 0) = 0 Then

                        If AppHelpers.StringMatcher.Contains(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(Row, AppHelpers.ManifestDataHolder.GetString2(45964))), AppHelpers.ManifestDataHolder.GetString2(45917)) Then
                            ' The first statement is built from a fixed fragment and this row's
                            ' numeric value, formatted from a Double.
                            SqlString = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46176), AppHelpers.DoubleFormatter.ToText(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(Row, AppHelpers.ManifestDataHolder.GetString2(26016))))))
                            ' The result of ExecuteNonQueryNew is compared with a looked-up value
                            ' and combined with a check on ConnectionStatus. When the combined
                            ' test fails, ConnectionStatus is shown to the user and processing
                            ' continues.
                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndObjects(AppHelpers.OperatorEqualityComparer.CompareObjects(WriteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, SqlString, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(53384), AppHelpers.EnumLookup.GetInt(53388) <> 0),
                                                                                                            AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(53392) <> 0) = AppHelpers.EnumLookup.GetInt(53396))) Then
                                AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If
                            ' In this branch the connection is re-initialised between the first
                            ' and second statements.
                            WriteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetDbPassword(), AppHelpers.EnumLookup.GetInt(53400))
                            ' The second statement is five parts joined without separators: fixed
                            ' text, this row's value, fixed text, Property_name and closing text.
                            ' For example, a row value of 12.5 and a Property_name of 3 both
                            ' appear as formatted numbers between the fixed fragments.
                            Dim queryParts(AppHelpers.EnumLookup.GetInt(53404) - 1) As String
                            queryParts(AppHelpers.EnumLookup.GetInt(53408)) = AppHelpers.ManifestDataHolder.GetString2(46273)
                            queryParts(AppHelpers.EnumLookup.GetInt(53412)) = AppHelpers.DoubleFormatter.ToText(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(Row, AppHelpers.ManifestDataHolder.GetString2(26016)))))
                            queryParts(AppHelpers.EnumLookup.GetInt(53416)) = AppHelpers.ManifestDataHolder.GetString2(43338)
                            queryParts(AppHelpers.EnumLookup.GetInt(53420)) = AppHelpers.DoubleFormatter.ToText(Property_name)
                            queryParts(AppHelpers.EnumLookup.GetInt(53424)) = AppHelpers.ManifestDataHolder.GetString2(46171)
                            SqlString = AppHelpers.ArrayJoiner.JoinValues(queryParts)
                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndObjects(AppHelpers.OperatorEqualityComparer.CompareObjects(WriteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, SqlString, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(53428), AppHelpers.EnumLookup.GetInt(53432) <> 0),
                                                                                                            AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(53436) <> 0) = AppHelpers.EnumLookup.GetInt(53440))) Then
                                AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If
                            ' After both writes, ClassDataSet is replaced and refilled from a
                            ' fixed query into a named table, so it reflects the changes just
                            ' made.
                            ClassDataSet = AppHelpers.DataSetFactory.Create()
                            SqlString = AppHelpers.ManifestDataHolder.GetString2(45062)
                            WriteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetDbPassword(), AppHelpers.EnumLookup.GetInt(53444))
                            WriteServer.GetDataSet(AppHelpers.AppSettings.Connection, SqlString, AppHelpers.AppSettings.ConnectionStatus, ClassDataSet, AppHelpers.ManifestDataHolder.GetString2(45131))
                        End If
                    ElseIf (AppHelpers.StringComparer.CompareString(SCHEME_COMPONENT_Value, AppHelpers.ManifestDataHolder.GetString2(46394), AppHelpers.EnumLookup.GetInt(53448) <> 0) = AppHelpers.EnumLookup.GetInt(53452)) Or
                           (AppHelpers.StringComparer.CompareString(SCHEME_COMPONENT_Value, "", AppHelpers.EnumLookup.GetInt(53456) <> 0) = AppHelpers.EnumLookup.GetInt(53460)) Then
                        ' The second branch runs when SCHEME_COMPONENT_Value equals another
                        ' looked-up string or is empty, and it handles only rows whose key field
                        ' lacks the marker, the inverse of the first branch.
                        If Not AppHelpers.StringMatcher.Contains(AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(Row, AppHelpers.ManifestDataHolder.GetString2(45964))), AppHelpers.ManifestDataHolder.GetString2(45917)) Then
                            ' The first statement runs on whatever connection was last
                            ' initialised, because this branch does not re-initialise before it.
                            SqlString = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(46176), AppHelpers.DoubleFormatter.ToText(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(Row, AppHelpers.ManifestDataHolder.GetString2(26016))))))
                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndObjects(AppHelpers.OperatorEqualityComparer.CompareObjects(WriteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, SqlString, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(53464), AppHelpers.EnumLookup.GetInt(53468) <> 0),
                                                                                                            AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(53472) <> 0) = AppHelpers.EnumLookup.GetInt(53476))) Then
                                AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If
                            Dim queryParts(AppHelpers.EnumLookup.GetInt(53480) - 1) As String
                            queryParts(AppHelpers.EnumLookup.GetInt(53484)) = AppHelpers.ManifestDataHolder.GetString2(46273)
                            queryParts(AppHelpers.EnumLookup.GetInt(53488)) = AppHelpers.DoubleFormatter.ToText(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(Row, AppHelpers.ManifestDataHolder.GetString2(26016)))))
                            queryParts(AppHelpers.EnumLookup.GetInt(53492)) = AppHelpers.ManifestDataHolder.GetString2(43338)
                            queryParts(AppHelpers.EnumLookup.GetInt(53496)) = AppHelpers.DoubleFormatter.ToText(Property_name)
                            queryParts(AppHelpers.EnumLookup.GetInt(53500)) = AppHelpers.ManifestDataHolder.GetString2(46171)
                            SqlString = AppHelpers.ArrayJoiner.JoinValues(queryParts)
                            ' Here the re-initialisation comes after the second statement is built
                            ' and before it runs, unlike the first branch, where it precedes
                            ' building.
                            WriteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetDbPassword(), AppHelpers.EnumLookup.GetInt(53504))
                            If Not AppHelpers.BoolConverter2.ToBoolean(AppHelpers.BoolConverter.AndObjects(AppHelpers.OperatorEqualityComparer.CompareObjects(WriteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, SqlString, AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(53508), AppHelpers.EnumLookup.GetInt(53512) <> 0),
                                                                                                            AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.ConnectionStatus), "", AppHelpers.EnumLookup.GetInt(53516) <> 0) = AppHelpers.EnumLookup.GetInt(53520))) Then
                                AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                            End If
                            ' ClassDataSet is rebuilt for every qualifying row, so it ends up
                            ' reflecting the last reload.
                            ClassDataSet = AppHelpers.DataSetFactory.Create()
                            SqlString = AppHelpers.ManifestDataHolder.GetString2(45062)
                            WriteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetDbPassword(), AppHelpers.EnumLookup.GetInt(53524))
                            WriteServer.GetDataSet(AppHelpers.AppSettings.Connection, SqlString, AppHelpers.AppSettings.ConnectionStatus, ClassDataSet, AppHelpers.ManifestDataHolder.GetString2(45131))
                        End If
                    End If
                    ' This check is independent of the branches above, so ApplyAllocations runs
                    ' for every mapping row, even rows skipped by both branches, unless
                    ' Scheme_Component equals the looked-up string.
                    If AppHelpers.StringComparer.CompareString(Scheme_Component, AppHelpers.ManifestDataHolder.GetString2(46429), AppHelpers.EnumLookup.GetInt(53528) <> 0) <> 0 Then
                        ' The row's text field, the shared cmd, AppSettings.Current as an Integer
                        ' and the resolved SCHEME_COMPONENT_Value are passed on.
                        ApplyAllocations(AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(Row, AppHelpers.ManifestDataHolder.GetString2(25774))), cmd, AppHelpers.CodeConverter.ToInteger(AppHelpers.AppSettings.Current), SCHEME_COMPONENT_Value)
                    End If
                Next

            End If

        Catch ex As Exception
            ' An exception at any point ends the whole loop, and writes already run for earlier
            ' rows are not reversed.
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try
    End Sub
End Class
