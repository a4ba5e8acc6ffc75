' Stores an entered amount in the database and then recomputes parent totals up a parent/child
' tree of asset rows. ProcessAssetTree writes the amount into the acquisition rows that
' LookupValue selects, reloads either _currentData or _summaryDataSet from the database, and hands
' each written row's concept to SyncAssetTree. SyncAssetTree climbs from a concept to its parent
' in _assetData, sums the parent's children from the reloaded cache, writes that total, reloads
' the cache and recurses on the parent. CollectAssetIds maps a concept to its ids in
' _acquisitionData for both steps. Each database write must be followed by a cache reload before
' any roll-up reads, because the sums are taken from the cached tables and not from the database.
Imports System.Data.OleDb
Imports RemoteClass

Partial Public Class Frm_TangibleAsstets
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Writes an entered amount into the acquisition rows selected through LookupValue, reloads the
    ''' cached table that was written, then rolls totals up the asset tree. Any exception ends the
    ''' whole loop and is passed to the caller. Rows already written stay written and the roll-up
    ''' for the rest is skipped.
    ''' </summary>
    Private Sub ProcessAssetTree(ByVal value As Double, ByVal conceptid As String, ByVal nod As String, ByRef Command As OleDbCommand, ByVal dimension As String)
        ' Set by LookupValue along with strsplit. Its exact text decides which rows get written
        ' and which cache is reloaded; any label other than the three tested below writes nothing,
        ' but the roll-up still runs.
        Dim like_html As String = ""
        Try
            ' The connection is re-initialised before almost every statement or reload in this
            ' file, each time with a different integer from EnumLookup.
            _remoteServer3.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.CompanyId & App.ManifestDataHolder.GetString2(45517), App.AppPaths2.StartupPath(), App.EnumLookup.GetInt(39780))
            Dim sql As String
            Dim strsplit As String = ""
            ' If LookupValue leaves strsplit empty, nothing is written and no roll-up happens.
            LookupValue(conceptid, nod, dimension, strsplit, like_html)
            If strsplit <> "" Then
                ' This filters the in-memory acquisition table, not the database. The filter is
                ' built from two resource strings, strsplit and the column named by _codeColumn.
                Dim rowsdata() As DataRow = _acquisitionData.Tables(0).Select(App.ManifestDataHolder.GetString2(45226) & strsplit & App.ManifestDataHolder.GetString2(45892) & _codeColumn)
                For Each rowmain As DataRow In rowsdata
                    If like_html = "Member" Then
                        ' With the "Member" label, member rows and non-member rows go through
                        ' different statement pairs and refresh different caches: member rows
                        ' refresh _currentData and the rest refresh _summaryDataSet.
                        If CStr(rowmain.Item("concept")).Contains("Member") Then
                            sql = App.ManifestDataHolder.GetString2(45985) & CInt(rowmain.Item(App.ManifestDataHolder.GetString2(26016)))
                            ' A message appears only when the statement affects no rows and
                            ' ConnectionStatus is non-empty. For example, a result of 0 with a
                            ' non-empty status shows the status text, while a result of 0 with an
                            ' empty status is silently accepted. Processing continues either way.
                            If Not (_remoteServer3.ExecuteNonQueryNew(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, Nothing) > 0 Or App.AppSettings.ConnectionStatus = "") Then
                                Dim res As DialogResult = MessageBox.Show(App.AppSettings.ConnectionStatus)
                            End If
                            _remoteServer3.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.CompanyId & App.ManifestDataHolder.GetString2(45517), App.AppPaths2.StartupPath(), App.EnumLookup.GetInt(39800))
                            ' Formatting with the invariant culture keeps a period as the decimal
                            ' separator under every user locale. For example, 1234.5 goes into the
                            ' SQL as "1234.5", never "1234,5".
                            sql = App.ManifestDataHolder.GetString2(46066) & CInt(rowmain.Item(App.ManifestDataHolder.GetString2(26016))) & App.ManifestDataHolder.GetString2(43338) & value.ToString(System.Globalization.CultureInfo.InvariantCulture) & App.ManifestDataHolder.GetString2(46171)
                            If Not (_remoteServer3.ExecuteNonQueryNew(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, Nothing) > 0 Or App.AppSettings.ConnectionStatus = "") Then
                                Dim res As DialogResult = MessageBox.Show(App.AppSettings.ConnectionStatus)
                            End If
                            ' A new DataSet is filled so the cache holds only freshly read rows.
                            ' SyncAssetTree reads this cache, so the reload must come after the
                            ' write and before the roll-up or the parent totals would miss the new
                            ' amount.
                            _currentData = New DataSet()
                            _remoteServer3.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.CompanyId & App.ManifestDataHolder.GetString2(45517), App.AppPaths2.StartupPath(), App.EnumLookup.GetInt(39844))
                            sql = App.ManifestDataHolder.GetString2(44984)
                            _remoteServer3.GetDataSet(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, _currentData, App.ManifestDataHolder.GetString2(45037))
                        Else
                            sql = App.ManifestDataHolder.GetString2(46176) & CInt(rowmain.Item(App.ManifestDataHolder.GetString2(26016)))
                            If Not (_remoteServer3.ExecuteNonQueryNew(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, Nothing) > 0 Or App.AppSettings.ConnectionStatus = "") Then
                                Dim res As DialogResult = MessageBox.Show(App.AppSettings.ConnectionStatus)
                            End If
                            _remoteServer3.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.CompanyId & App.ManifestDataHolder.GetString2(45517), App.AppPaths2.StartupPath(), App.EnumLookup.GetInt(39864))
                            sql = App.ManifestDataHolder.GetString2(46273) & CInt(rowmain.Item(App.ManifestDataHolder.GetString2(26016))) & App.ManifestDataHolder.GetString2(43338) & value.ToString(System.Globalization.CultureInfo.InvariantCulture) & App.ManifestDataHolder.GetString2(46171)
                            If Not (_remoteServer3.ExecuteNonQueryNew(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, Nothing) > 0 Or App.AppSettings.ConnectionStatus = "") Then
                                Dim res As DialogResult = MessageBox.Show(App.AppSettings.ConnectionStatus)
                            End If
                            ' Non-member rows under the "Member" label refresh the summary cache
                            ' instead. That is the cache SyncAssetTree reads when the dimension is
                            ' "Member".
                            _summaryDataSet = New DataSet()
                            _remoteServer3.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.CompanyId & App.ManifestDataHolder.GetString2(45517), App.AppPaths2.StartupPath(), App.EnumLookup.GetInt(39908))
                            sql = App.ManifestDataHolder.GetString2(45062)
                            _remoteServer3.GetDataSet(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, _summaryDataSet, App.ManifestDataHolder.GetString2(45131))
                        End If
                    ElseIf like_html = "Increase(decrease) through revaluation" Or like_html = "" Then
                        ' The revaluation label and the empty label only touch non-member rows;
                        ' member rows in this case are skipped but still rolled up below.
                        If Not CStr(rowmain.Item("concept")).Contains("Member") Then
                            sql = App.ManifestDataHolder.GetString2(45985) & CInt(rowmain.Item(App.ManifestDataHolder.GetString2(26016)))
                            If Not (_remoteServer3.ExecuteNonQueryNew(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, Nothing) > 0 Or App.AppSettings.ConnectionStatus = "") Then
                                Dim res As DialogResult = MessageBox.Show(App.AppSettings.ConnectionStatus)
                            End If
                            sql = App.ManifestDataHolder.GetString2(46066) & CInt(rowmain.Item(App.ManifestDataHolder.GetString2(26016))) & App.ManifestDataHolder.GetString2(43338) & value.ToString(System.Globalization.CultureInfo.InvariantCulture) & App.ManifestDataHolder.GetString2(46171)
                            _remoteServer3.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.CompanyId & App.ManifestDataHolder.GetString2(45517), App.AppPaths2.StartupPath(), App.EnumLookup.GetInt(39968))
                            If Not (_remoteServer3.ExecuteNonQueryNew(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, Nothing) > 0 Or App.AppSettings.ConnectionStatus = "") Then
                                Dim res As DialogResult = MessageBox.Show(App.AppSettings.ConnectionStatus)
                            End If
                            _currentData = New DataSet()
                            _remoteServer3.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.CompanyId & App.ManifestDataHolder.GetString2(45517), App.AppPaths2.StartupPath(), App.EnumLookup.GetInt(39988))
                            sql = App.ManifestDataHolder.GetString2(44984)
                            _remoteServer3.GetDataSet(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, _currentData, App.ManifestDataHolder.GetString2(45037))
                        End If
                    End If
                    ' The roll-up always runs in Original mode, with the lookup label passed as
                    ' the dimension, so the label also decides which cache the sums are read from.
                    If conceptid <> "Total Tangible Assets[Abstract]" Then
                        SyncAssetTree(CStr(rowmain.Item(App.ManifestDataHolder.GetString2(25774))), Command, App.AppSettings.Original, like_html)
                    End If
                Next
            End If
        Catch ex As Exception
            ' A bare Throw rethrows with the original stack trace intact.
            Throw
        End Try
    End Sub

    Private Function GetAssetLabel(ByVal rowindex As Integer) As String
        ' Select returns an empty array when no row matches, so indexing (0) then throws
        ' IndexOutOfRangeException to the caller.
        Dim value As String = CStr(_acquisitionData.Tables(0).Select(App.ManifestDataHolder.GetString2(46450) & rowindex)(0).Item("concept"))
        Return value
    End Function

    ''' <summary>
    ''' Recomputes the parent total of every _assetData row matching conceptid, writes it and
    ''' recurses on the parent. In Original mode the dimension chooses between _summaryDataSet
    ''' ("Member") and _currentData. In Current mode only non-"Member" dimensions are handled, using
    ''' _summaryDataSet. Any other mode does nothing after the connection call.
    ''' </summary>
    Private Sub SyncAssetTree(ByVal conceptid As String, ByRef Command As OleDbCommand, ByVal mode As Integer, Optional ByVal dimension As String = "")
        _remoteServer3.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.CompanyId & App.ManifestDataHolder.GetString2(45517), App.AppPaths2.StartupPath(), App.EnumLookup.GetInt(40008))
        Dim sql As String
        If mode = App.AppSettings.Original Then
            Dim isMember As Boolean = App.TextNormalizer.Normalize(conceptid).Contains(App.ManifestDataHolder.GetString2(46461))
            Try
                Dim rowsdata() As DataRow = _assetData.Tables(0).Select(App.ManifestDataHolder.GetString2(45226) & conceptid & App.ManifestDataHolder.GetString2(45892) & _altValueColumn)
                For Each rowmain As DataRow In rowsdata
                    Dim parentRow As DataRow
                    Try
                        ' The parent is the first row whose key matches this row's parent column.
                        ' A missing parent throws from the (0) index and is handled by the Catch
                        ' below.
                        parentRow = _assetData.Tables(0).Select(App.ManifestDataHolder.GetString2(46450) & CStr(rowmain.Item(App.ManifestDataHolder.GetString2(46484))))(0)
                        ' When the parent's own parent column equals either configured constant,
                        ' the row is skipped. This is one of the two ways the upward recursion
                        ' stops.
                        If CDbl(CStr(App.SessionState.Clean(parentRow.Item(App.ManifestDataHolder.GetString2(46484))))) = App.EnumLookup.GetConstant(40028) Or CDbl(CStr(App.SessionState.Clean(parentRow.Item(App.ManifestDataHolder.GetString2(46484))))) = App.EnumLookup.GetConstant(40036) Then
                            Continue For
                        End If
                    Catch ex As Exception
                        ' No parent, or a value that cannot be converted to Double, means there is
                        ' nothing to roll up for this row.
                        parentRow = Nothing
                        Continue For
                    End Try
                    ' Each child adds at most one product: the first of its asset ids whose cached
                    ' amount times the child's factor is non-zero. For example, child A with
                    ' amount 100 and factor 1 plus child B with amount 40 and factor -1 gives a
                    ' total of 60.
                    Dim total As Double = 0
                    Dim childRows() As DataRow = _assetData.Tables(0).Select(App.ManifestDataHolder.GetString2(46501) & CStr(parentRow.Item(App.ManifestDataHolder.GetString2(26016))))
                    For Each childRow As DataRow In childRows
                        For Each assetId As Integer In CollectAssetIds(CStr(childRow.Item(App.ManifestDataHolder.GetString2(25774))), dimension)
                            If dimension = "Member" Then
                                ' Select runs again for the value after the Length check. The
                                ' check guarantees the (0) index succeeds.
                                If _summaryDataSet.Tables(0).Select(App.ManifestDataHolder.GetString2(43199) & assetId).Length > 0 AndAlso CDbl(App.SessionState.Clean(_summaryDataSet.Tables(0).Select(App.ManifestDataHolder.GetString2(43199) & assetId)(0).Item(App.ManifestDataHolder.GetString2(43218)))) * CDbl(App.SessionState.Clean(childRow.Item(App.ManifestDataHolder.GetString2(46524)))) <> 0 Then
                                    total += CDbl(App.SessionState.Clean(_summaryDataSet.Tables(0).Select(App.ManifestDataHolder.GetString2(43199) & assetId)(0).Item(App.ManifestDataHolder.GetString2(43218)))) * CDbl(App.SessionState.Clean(childRow.Item(App.ManifestDataHolder.GetString2(46524))))
                                    Exit For
                                End If
                            Else
                                If _currentData.Tables(0).Select(App.ManifestDataHolder.GetString2(43199) & assetId).Length > 0 Then
                                    If CDbl(App.SessionState.Clean(_currentData.Tables(0).Select(App.ManifestDataHolder.GetString2(43199) & assetId)(0).Item(App.ManifestDataHolder.GetString2(43218)))) * CDbl(App.SessionState.Clean(childRow.Item(App.ManifestDataHolder.GetString2(46524)))) <> 0 Then
                                        total += CDbl(App.SessionState.Clean(_currentData.Tables(0).Select(App.ManifestDataHolder.GetString2(43199) & assetId)(0).Item(App.ManifestDataHolder.GetString2(43218)))) * CDbl(App.SessionState.Clean(childRow.Item(App.ManifestDataHolder.GetString2(46524))))
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    Next
                    ' The same total is written to every asset id of the parent, and each write
                    ' triggers its own reload and recursion. A parent with two ids therefore walks
                    ' its ancestor chain twice.
                    For Each assetId As Integer In CollectAssetIds(CStr(parentRow.Item(App.ManifestDataHolder.GetString2(25774))), dimension)
                        If dimension = "Member" Then
                            sql = App.ManifestDataHolder.GetString2(45611) & assetId & App.ManifestDataHolder.GetString2(43345)
                            If Not (_remoteServer3.ExecuteNonQueryNew(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, Nothing) > 0 Or App.AppSettings.ConnectionStatus = "") Then
                                Dim res As DialogResult = MessageBox.Show(App.AppSettings.ConnectionStatus)
                            End If
                            _remoteServer3.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.CompanyId & App.ManifestDataHolder.GetString2(45517), App.AppPaths2.StartupPath(), App.EnumLookup.GetInt(40152))
                            sql = App.ManifestDataHolder.GetString2(46273) & assetId & App.ManifestDataHolder.GetString2(43338) & total.ToString(System.Globalization.CultureInfo.InvariantCulture) & App.ManifestDataHolder.GetString2(46171)
                            If Not (_remoteServer3.ExecuteNonQueryNew(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, Nothing) > 0 Or App.AppSettings.ConnectionStatus = "") Then
                                Dim res As DialogResult = MessageBox.Show(App.AppSettings.ConnectionStatus)
                            End If
                            _remoteServer3.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.CompanyId & App.ManifestDataHolder.GetString2(45517), App.AppPaths2.StartupPath(), App.EnumLookup.GetInt(40196))
                            ' The summary cache is refilled before recursing so the next level up
                            ' sums the total just written for this parent.
                            _summaryDataSet = New DataSet()
                            sql = App.ManifestDataHolder.GetString2(45062)
                            _remoteServer3.GetDataSet(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, _summaryDataSet, App.ManifestDataHolder.GetString2(45131))
                            ' Recursing on the parent's concept carries the change one level
                            ' higher. It continues until a parent is missing or hits a stop
                            ' constant.
                            SyncAssetTree(CStr(parentRow.Item(App.ManifestDataHolder.GetString2(25774))), Command, mode, dimension)
                        Else
                            sql = App.ManifestDataHolder.GetString2(45526) & assetId & App.ManifestDataHolder.GetString2(43345)
                            If Not (_remoteServer3.ExecuteNonQueryNew(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, Nothing) > 0 Or App.AppSettings.ConnectionStatus = "") Then
                                Dim res As DialogResult = MessageBox.Show(App.AppSettings.ConnectionStatus)
                            End If
                            _remoteServer3.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.CompanyId & App.ManifestDataHolder.GetString2(45517), App.AppPaths2.StartupPath(), App.EnumLookup.GetInt(40216))
                            sql = App.ManifestDataHolder.GetString2(46066) & assetId & App.ManifestDataHolder.GetString2(43338) & total.ToString(System.Globalization.CultureInfo.InvariantCulture) & App.ManifestDataHolder.GetString2(46171)
                            If Not (_remoteServer3.ExecuteNonQueryNew(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, Nothing) > 0 Or App.AppSettings.ConnectionStatus = "") Then
                                Dim res As DialogResult = MessageBox.Show(App.AppSettings.ConnectionStatus)
                            End If
                            ' Without this reload the grandparent's sum would read the parent's
                            ' old amount from _currentData.
                            _currentData = New DataSet()
                            _remoteServer3.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.CompanyId & App.ManifestDataHolder.GetString2(45517), App.AppPaths2.StartupPath(), App.EnumLookup.GetInt(40260))
                            sql = App.ManifestDataHolder.GetString2(44984)
                            _remoteServer3.GetDataSet(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, _currentData, App.ManifestDataHolder.GetString2(45037))
                            SyncAssetTree(CStr(parentRow.Item(App.ManifestDataHolder.GetString2(25774))), Command, mode, dimension)
                        End If
                    Next
                Next
            Catch ex As Exception
                ' Errors are shown and swallowed here, so neither ProcessAssetTree nor an outer
                ' recursion level sees them, and the remaining rows are abandoned.
                MessageBox.Show(ex.Message)
            End Try
        ElseIf mode = App.AppSettings.Current Then
            ' This mirrors the Original branch, but with a "Member" dimension nothing is summed or
            ' written, and the walk up the tree stops at this level.
            Try
                Dim rowsdata() As DataRow = _assetData.Tables(0).Select(App.ManifestDataHolder.GetString2(45226) & conceptid & App.ManifestDataHolder.GetString2(45892) & _altValueColumn)
                For Each rowmain As DataRow In rowsdata
                    Dim parentRow As DataRow
                    Try
                        parentRow = _assetData.Tables(0).Select(App.ManifestDataHolder.GetString2(46450) & CStr(rowmain.Item(App.ManifestDataHolder.GetString2(46484))))(0)
                        If CDbl(CStr(App.SessionState.Clean(parentRow.Item(App.ManifestDataHolder.GetString2(46484))))) = App.EnumLookup.GetConstant(40284) Or CDbl(CStr(App.SessionState.Clean(parentRow.Item(App.ManifestDataHolder.GetString2(46484))))) = App.EnumLookup.GetConstant(40292) Then
                            Continue For
                        End If
                    Catch ex As Exception
                        parentRow = Nothing
                        Continue For
                    End Try
                    Dim total As Double = 0
                    Dim childRows() As DataRow = _assetData.Tables(0).Select(App.ManifestDataHolder.GetString2(46501) & CStr(parentRow.Item(App.ManifestDataHolder.GetString2(26016))))
                    For Each childRow As DataRow In childRows
                        For Each assetId As Integer In CollectAssetIds(CStr(childRow.Item(App.ManifestDataHolder.GetString2(25774))), dimension)
                            If dimension <> "Member" Then
                                ' Current mode reads child amounts from _summaryDataSet, the cache
                                ' that the writes below refresh.
                                If _summaryDataSet.Tables(0).Select(App.ManifestDataHolder.GetString2(43199) & assetId).Length > 0 Then
                                    If CDbl(App.SessionState.Clean(_summaryDataSet.Tables(0).Select(App.ManifestDataHolder.GetString2(43199) & assetId)(0).Item(App.ManifestDataHolder.GetString2(43218)))) * CDbl(App.SessionState.Clean(childRow.Item(App.ManifestDataHolder.GetString2(46524)))) <> 0 Then
                                        total += CDbl(App.SessionState.Clean(_summaryDataSet.Tables(0).Select(App.ManifestDataHolder.GetString2(43199) & assetId)(0).Item(App.ManifestDataHolder.GetString2(43218)))) * CDbl(App.SessionState.Clean(childRow.Item(App.ManifestDataHolder.GetString2(46524))))
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    Next
                    For Each assetId As Integer In CollectAssetIds(CStr(parentRow.Item(App.ManifestDataHolder.GetString2(25774))), dimension)
                        If dimension <> "Member" Then
                            sql = App.ManifestDataHolder.GetString2(45611) & assetId & App.ManifestDataHolder.GetString2(43345)
                            If Not (_remoteServer3.ExecuteNonQueryNew(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, Nothing) > 0 Or App.AppSettings.ConnectionStatus = "") Then
                                Dim res As DialogResult = MessageBox.Show(App.AppSettings.ConnectionStatus)
                            End If
                            _remoteServer3.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.CompanyId & App.ManifestDataHolder.GetString2(45517), App.AppPaths2.StartupPath(), App.EnumLookup.GetInt(40376))
                            sql = App.ManifestDataHolder.GetString2(46273) & assetId & App.ManifestDataHolder.GetString2(43338) & total.ToString(System.Globalization.CultureInfo.InvariantCulture) & App.ManifestDataHolder.GetString2(46171)
                            If Not (_remoteServer3.ExecuteNonQueryNew(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, Nothing) > 0 Or App.AppSettings.ConnectionStatus = "") Then
                                Dim res As DialogResult = MessageBox.Show(App.AppSettings.ConnectionStatus)
                            End If
                            _summaryDataSet = New DataSet()
                            _remoteServer3.InitialiseConn(App.AppSettings.Connection, App.AppSettings.ConnectionString & App.AppSettings.CompanyId & App.ManifestDataHolder.GetString2(45517), App.AppPaths2.StartupPath(), App.EnumLookup.GetInt(40420))
                            sql = App.ManifestDataHolder.GetString2(45062)
                            _remoteServer3.GetDataSet(App.AppSettings.Connection, sql, App.AppSettings.ConnectionStatus, _summaryDataSet, App.ManifestDataHolder.GetString2(45131))
                            SyncAssetTree(CStr(parentRow.Item(App.ManifestDataHolder.GetString2(25774))), Command, mode, dimension)
                        End If
                    Next
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the integer ids of acquisition rows for a concept that fall within the filter that
    ''' uses _endRow. When the dimension equals the resource string, only rows whose normalised
    ''' concept contains that same string are kept; for any other dimension, only rows without it
    ''' are kept. The two branches therefore split the matched rows between them.
    ''' </summary>
    Private Function CollectAssetIds(ByVal conceptid As String, Optional ByVal dimension As String = "") As ArrayList
        Dim ids As ArrayList
        Try
            ids = New ArrayList()
            If dimension = App.ManifestDataHolder.GetString2(46543) Then
                Dim rowsdata() As DataRow = _acquisitionData.Tables(0).Select(App.ManifestDataHolder.GetString2(45226) & conceptid & App.ManifestDataHolder.GetString2(46588) & _endRow & App.ManifestDataHolder.GetString2(46627))
                For Each rowmain As DataRow In rowsdata
                    If App.TextNormalizer.Normalize(CStr(rowmain.Item("concept"))).Contains(App.ManifestDataHolder.GetString2(46543)) Then
                        ids.Add(CInt(rowmain.Item(App.ManifestDataHolder.GetString2(26016))))
                    End If
                Next
            Else
                Dim rowsdata() As DataRow = _acquisitionData.Tables(0).Select(App.ManifestDataHolder.GetString2(45226) & conceptid & App.ManifestDataHolder.GetString2(46588) & _endRow & App.ManifestDataHolder.GetString2(46627))
                For Each rowmain As DataRow In rowsdata
                    If Not App.TextNormalizer.Normalize(CStr(rowmain.Item("concept"))).Contains(App.ManifestDataHolder.GetString2(46543)) Then
                        ids.Add(CInt(rowmain.Item(App.ManifestDataHolder.GetString2(26016))))
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any failure yields an empty list, so callers loop zero times instead of failing.
            ids = New ArrayList()
        End Try
        Return ids
    End Function
End Class
