' Keeps stored detail values for the intangible-asset form consistent: SynchronizeRecords writes
' one value to the lookup rows found for a role, then passes each row's path to
' SyncDepreciationRows. SyncDepreciationRows sums the weighted child values of each node under
' that path, writes the sum to the node's own rows, and recurses on the path of the node it just
' wrote. CollectNodeIds turns a path into the row numbers it covers, keeping or dropping rows by
' whether their field text contains TYPE_INTANGIBLE. Each write is a statement keyed on the row
' followed by an INSERT, then RemoteResult or _addedData is reloaded so later sums read the new
' value. The connection is re-initialised before most server calls, and errors are shown in
' message boxes, never thrown.
Imports System.Data.OleDb
Imports App

Partial Public Class Frm_InTangibleAsstets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recomputes parent totals for the DETAILS rows whose TEMPLATE_LEVEL1 equals length. level
    ''' chooses the branch: at Original, CLIENT_VAL sums from RemoteResult and other types sum from
    ''' _addedData and write through the REF statements; at Current, only types other than
    ''' CLIENT_VAL do any work. cmd is only handed on to the recursive calls.
    ''' </summary>
    Private Sub SyncDepreciationRows(length As String, ByRef cmd As OleDbCommand,
                    level As Integer, Optional type As String = "")
        ' Opened once on entry; each recursive call opens it again before its own writes.
        ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & odbcDSN, getODBCConnection(), ModuleGeneral.GetMDBPassword)
        Dim sql As String
        ' If level matches neither Original nor Current, the method returns after opening the
        ' connection and changes nothing.
        If level = CInt(AppSettings.Original) Then

            Try
                ' Only rows for the current year (_currentYearId) under the given path are
                ' recomputed.
                Dim arrDataRow() As DataRow = _assetData.Tables(DETAILS_TABLE).Select("TEMPLATE_LEVEL1 = '" & length & "' and TEMPLATE_LEVEL = " & CStr(_currentYearId))
                For xmp As Integer = 0 To arrDataRow.Length - 1
                    Dim drwcurr As DataRow = arrDataRow(xmp)
                    Dim dr As DataRow

                    ' A missing taxonomy node makes the (0) index throw, and a non-numeric element
                    ' name makes CDbl throw; both are caught here and skip just this row. Nodes
                    ' whose element name equals either INTANGIBLE_Asset constant are skipped too,
                    ' so they are never recomputed.
                    Try
                        dr = _assetData.Tables(TAXONOMY_TABLE).Select("NODE_ID = " & CStr(drwcurr(COL_TAXONOMY_ELEMENTNAME)))(0)
                        If CDbl(StringConverter2.AsString(SessionState.Clean(dr(COL_TAXONOMY_ELEMENTNAME)))) = INDEX_INTANGIBLE_AssetR Or CDbl(StringConverter2.AsString(SessionState.Clean(dr(COL_TAXONOMY_ELEMENTNAME)))) = INDEX_INTANGIBLE_AssetsR Then
                            Continue For
                        End If
                    Catch ex As Exception
                        dr = Nothing
                        Continue For
                    End Try

                    ' CompVal accumulates from INT_DIV_ZERO, the same constant used below as the
                    ' first-row index and as the "no contribution" value.
                    Dim CompVal As Double = INT_DIV_ZERO

                    Dim drDetail() As DataRow
                    ' The children of the node are the DETAILS rows whose TEMPLATE_GROUP equals
                    ' the node's TEMPLATE_ROW.
                    drDetail = _assetData.Tables(DETAILS_TABLE).Select(COL_Details_TEMPLATE_GROUP & " = " & CStr(dr(COL_Details_TEMPLATE_ROW)))

                    For y As Integer = 0 To drDetail.Length - 1
                        Dim drwDetail As DataRow = drDetail(y)

                        ' Each child adds at most one term: the first of its rows with a stored
                        ' value whose product with the child's ROLE_MULTIPLIER differs from
                        ' INT_DIV_ZERO, after which Exit For stops the search. Example: child A
                        ' (multiplier 1) has row 40 holding 500 and child B (multiplier -1) has
                        ' row 41 holding 200, so CompVal gains 500 and then -200.
                        For Each drw As Integer In CollectNodeIds(CStr(drwDetail(COL_TAXONOMY_path)), type)

                            ' CLIENT_VAL reads the main detail set, RemoteResult; every other type
                            ' reads _addedData.
                            If type = CLIENT_VAL Then
                                ' A non-numeric amount or multiplier throws inside CDbl. The outer
                                ' Catch then shows the error and ends the pass for every remaining
                                ' row, and writes already sent stay on the server.
                                If RemoteResult.Tables(DETAILS_TABLE).Select(COL_Details_TEMPLATE_FIELD_ROW & " = " & CStr(drw)).Length > INT_DIV_ZERO AndAlso CDbl(SessionState.Clean(RemoteResult.Tables(DETAILS_TABLE).Select(COL_Details_TEMPLATE_FIELD_ROW & " = " & CStr(drw))(INT_DIV_ZERO)(COL_Details_FromColumn))) * CDbl(SessionState.Clean(drwDetail(COL_Details_ROLE_MULTIPLIER))) <> INT_DIV_ZERO Then
                                    CompVal += CDbl(SessionState.Clean(RemoteResult.Tables(DETAILS_TABLE).Select(COL_Details_TEMPLATE_FIELD_ROW & " = " & CStr(drw))(INT_DIV_ZERO)(COL_Details_FromColumn))) * CDbl(SessionState.Clean(drwDetail(COL_Details_ROLE_MULTIPLIER)))
                                    Exit For
                                End If
                            Else
                                ' The count check comes first so that the (INT_DIV_ZERO) row index
                                ' below refers to a row that exists.
                                If _addedData.Tables(DETAILS_TABLE).Select(COL_Details_TEMPLATE_FIELD_ROW & " = " & CStr(drw)).Length > INT_DIV_ZERO Then
                                    If CDbl(SessionState.Clean(_addedData.Tables(DETAILS_TABLE).Select(COL_Details_TEMPLATE_FIELD_ROW & " = " & CStr(drw))(INT_DIV_ZERO)(COL_Details_FromColumn))) * CDbl(SessionState.Clean(drwDetail(COL_Details_ROLE_MULTIPLIER))) <> INT_DIV_ZERO Then
                                        CompVal += CDbl(SessionState.Clean(_addedData.Tables(DETAILS_TABLE).Select(COL_Details_TEMPLATE_FIELD_ROW & " = " & CStr(drw))(INT_DIV_ZERO)(COL_Details_FromColumn))) * CDbl(SessionState.Clean(drwDetail(COL_Details_ROLE_MULTIPLIER)))
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    Next

                    ' The same CompVal is written to every row under the node's own path.
                    For Each rowIndex As Integer In CollectNodeIds(CStr(dr(COL_TAXONOMY_path)), type)
                        If type = CLIENT_VAL Then
                            sql = "update details " & CStr(rowIndex) & Template_RowEnd
                            ' A result other than SQL_SUCCESS, or a non-empty ConnectionStatus,
                            ' only shows a message; the INSERT still runs.
                            If Not CBool(ServerProxy.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) = SQL_SUCCESS And StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If
                            ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & odbcDSN, getODBCConnection(), ModuleGeneral.GetMDBPassword)
                            sql = INSERT_INTO_DETAILS & AND_TEMPLET_ID & Folder_Templet_ID & Template_Row & CStr(rowIndex) & Template_FieldName & CStr(CompVal) & Template_End
                            If Not CBool(ServerProxy.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) = SQL_SUCCESS And StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If
                            ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & odbcDSN, getODBCConnection(), ModuleGeneral.GetMDBPassword)
                            ' RemoteResult is rebuilt from the server so the recursive call below
                            ' sums with the value just inserted.
                            RemoteResult = New DataSet
                            sql = SELECT_ALL_FROM_DETAIL
                            ServerProxy.GetDataSet(AppSettings.Connection, sql, AppSettings.ConnectionStatus, RemoteResult, "DETAILS")
                            ' Called once per target row, with the path of the node just written,
                            ' so the level above is recomputed after each write. The recursion
                            ' ends when a path selects no DETAILS rows for the current year, or
                            ' when every row it selects is skipped.
                            SyncDepreciationRows(CStr(dr(COL_TAXONOMY_path)), cmd, level, type)
                        Else
                            ' Non-CLIENT_VAL types write through the REF statements, so their
                            ' results land in the set that _addedData is loaded from.
                            sql = UPDATE_DETAILS_REF & CStr(rowIndex) & Template_RowEnd
                            If Not CBool(ServerProxy.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) = SQL_SUCCESS And StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If
                            ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & odbcDSN, getODBCConnection(), ModuleGeneral.GetMDBPassword)
                            sql = INSERT_INTO_DETAILS_REF & CStr(rowIndex) & Template_FieldName & CStr(CompVal) & Template_End
                            If Not CBool(ServerProxy.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) = SQL_SUCCESS And StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If
                            ' _addedData is replaced and reloaded so the recursive call reads the
                            ' value just inserted.
                            _addedData = New DataSet
                            ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & odbcDSN, getODBCConnection(), ModuleGeneral.GetMDBPassword)
                            sql = SELECT_ALL_FROM_DETAIL_REF
                            ServerProxy.GetDataSet(AppSettings.Connection, sql, AppSettings.ConnectionStatus, _addedData, REF_DETAILS)
                            SyncDepreciationRows(CStr(dr(COL_TAXONOMY_path)), cmd, level, type)
                        End If
                    Next
                Next xmp
            Catch ex As Exception
                ' An exception ends the whole pass, so later rows are not recomputed, and writes
                ' already sent stay on the server.
                MessageBox.Show(ex.Message)
            End Try
        ElseIf level = CInt(AppSettings.Current) Then
            Try
                Dim arrDataRow() As DataRow = _assetData.Tables(DETAILS_TABLE).Select("TEMPLATE_LEVEL1 = '" & length & "' and TEMPLATE_LEVEL = " & CStr(_currentYearId))

                For i As Integer = 0 To arrDataRow.Length - 1
                    Dim drwcurr As DataRow = arrDataRow(i)
                    Dim dr As DataRow

                    ' As in the Original branch, a missing node or a non-numeric element name
                    ' skips the row, and both INTANGIBLE_Asset nodes are never recomputed.
                    Try
                        dr = _assetData.Tables(TAXONOMY_TABLE).Select("NODE_ID = " & CStr(drwcurr(COL_TAXONOMY_ELEMENTNAME)))(0)
                        If CDbl(StringConverter2.AsString(SessionState.Clean(dr(COL_TAXONOMY_ELEMENTNAME)))) = INDEX_INTANGIBLE_AssetR Or CDbl(StringConverter2.AsString(SessionState.Clean(dr(COL_TAXONOMY_ELEMENTNAME)))) = INDEX_INTANGIBLE_AssetsR Then
                            Continue For
                        End If
                    Catch ex As Exception
                        dr = Nothing
                        Continue For
                    End Try

                    Dim CompVal As Double = INT_DIV_ZERO

                    Dim drDetail() As DataRow
                    drDetail = _assetData.Tables(DETAILS_TABLE).Select(COL_Details_TEMPLATE_GROUP & " = " & CStr(dr(COL_Details_TEMPLATE_ROW)))

                    For y As Integer = 0 To drDetail.Length - 1
                        Dim drwDetail As DataRow = drDetail(y)

                        For Each drw As Integer In CollectNodeIds(CStr(drwDetail(COL_TAXONOMY_path)), type)
                            ' Reads RemoteResult, the set reloaded after each write in this
                            ' branch.
                            If type <> CLIENT_VAL Then
                                If RemoteResult.Tables(DETAILS_TABLE).Select(COL_Details_TEMPLATE_FIELD_ROW & " = " & CStr(drw)).Length > INT_DIV_ZERO Then
                                    If CDbl(SessionState.Clean(RemoteResult.Tables(DETAILS_TABLE).Select(COL_Details_TEMPLATE_FIELD_ROW & " = " & CStr(drw))(INT_DIV_ZERO)(COL_Details_FromColumn))) * CDbl(SessionState.Clean(drwDetail(COL_Details_ROLE_MULTIPLIER))) <> INT_DIV_ZERO Then
                                        CompVal += CDbl(SessionState.Clean(RemoteResult.Tables(DETAILS_TABLE).Select(COL_Details_TEMPLATE_FIELD_ROW & " = " & CStr(drw))(INT_DIV_ZERO)(COL_Details_FromColumn))) * CDbl(SessionState.Clean(drwDetail(COL_Details_ROLE_MULTIPLIER)))
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    Next

                    ' Each row under the node's path receives the same CompVal, followed by a
                    ' reload and a recursive pass at the Current level.
                    For Each intRowOfDoc As Integer In CollectNodeIds(CStr(dr(COL_TAXONOMY_path)), type)
                        If type <> CLIENT_VAL Then
                            sql = "update details " & CStr(intRowOfDoc) & Template_RowEnd
                            If Not CBool(ServerProxy.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) = SQL_SUCCESS And StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If
                            ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & odbcDSN, getODBCConnection(), ModuleGeneral.GetMDBPassword)
                            sql = INSERT_INTO_DETAILS & AND_TEMPLET_ID & Folder_Templet_ID & Template_Row & CStr(intRowOfDoc) & Template_FieldName & CStr(CompVal) & Template_End
                            If Not CBool(ServerProxy.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) = SQL_SUCCESS And StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If
                            ' Reset before the reload so no rows from the earlier read remain.
                            RemoteResult = New DataSet
                            ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & odbcDSN, getODBCConnection(), ModuleGeneral.GetMDBPassword)
                            sql = SELECT_ALL_FROM_DETAIL
                            ServerProxy.GetDataSet(AppSettings.Connection, sql, AppSettings.ConnectionStatus, RemoteResult, "DETAILS")
                            ' Recursion stays at the Current level with the same type, walking up
                            ' from the node just written.
                            SyncDepreciationRows(CStr(dr(COL_TAXONOMY_path)), cmd, level, type)
                        End If
                    Next
                Next

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the TEMPLATE_ROW values of LookupData rows whose TEMPLATE_LEVEL1 equals length,
    ''' whose row number is at least _primaryEnd, and which pass ROW_FILTER_END. TYPE_INTANGIBLE
    ''' keeps rows whose normalised field text contains TYPE_INTANGIBLE; any other type keeps the
    ''' rest, so the two results never overlap. Values are added as Double, and callers loop As
    ''' Integer, so each one is converted on the way out.
    ''' </summary>
    Private Function CollectNodeIds(length As String, Optional type As String = "") As ArrayList
        Try
            CollectNodeIds = New ArrayList
            Dim drs() As DataRow
            ' Both branches use the same filter; only the Contains test is inverted.
            If type = TYPE_INTANGIBLE Then
                drs = LookupData.Tables(DeTail_Table).Select("TEMPLATE_LEVEL1 = '" & length & "' and TEMPLATE_ROW >= " & CStr(_primaryEnd) & ROW_FILTER_END)
                For i As Integer = 0 To drs.Length - 1
                    Dim dr As DataRow = drs(i)
                    ' A DBNull field makes CStr throw, and the Catch then discards any rows
                    ' already collected.
                    If TextNormalizer.Normalize(CStr(dr(COL_Details_TEMPLATE_FIELD))).Contains(TYPE_INTANGIBLE) Then
                        Dim l As Integer = CollectNodeIds.Add(CDbl(dr(COL_Details_TEMPLATE_ROW)))
                    End If
                Next
            Else
                drs = LookupData.Tables(DeTail_Table).Select("TEMPLATE_LEVEL1 = '" & length & "' and TEMPLATE_ROW >= " & CStr(_primaryEnd) & ROW_FILTER_END)
                For i As Integer = 0 To drs.Length - 1
                    Dim dr As DataRow = drs(i)
                    If Not TextNormalizer.Normalize(CStr(dr(COL_Details_TEMPLATE_FIELD))).Contains(TYPE_INTANGIBLE) Then
                        Dim l As Integer = CollectNodeIds.Add(CDbl(dr(COL_Details_TEMPLATE_ROW)))
                    End If
                Next
            End If

        Catch ex As Exception
            ' Any failure returns an empty list, so callers' loops run zero times and nothing is
            ' summed or written.
            CollectNodeIds = New ArrayList
        End Try
    End Function

    ''' <summary>
    ''' Same selection as CollectNodeIds, but the lower row bound is SelectedRecordId instead of
    ''' _primaryEnd.
    ''' </summary>
    Private Function CollectNodeIdsByOwner(length As String, Optional type As String = "") As ArrayList
        Try
            CollectNodeIdsByOwner = New ArrayList
            Dim drs() As DataRow
            If type = TYPE_INTANGIBLE Then
                drs = LookupData.Tables(DeTail_Table).Select("TEMPLATE_LEVEL1 = '" & length & "' and TEMPLATE_ROW >= " & CStr(SelectedRecordId) & ROW_FILTER_END)
                For i As Integer = 0 To drs.Length - 1
                    Dim dr As DataRow = drs(i)
                    If TextNormalizer.Normalize(CStr(dr(COL_Details_TEMPLATE_FIELD))).Contains(TYPE_INTANGIBLE) Then
                        Dim l As Integer = CollectNodeIdsByOwner.Add(CDbl(dr(COL_Details_TEMPLATE_ROW)))
                    End If
                Next
            Else
                drs = LookupData.Tables(DeTail_Table).Select("TEMPLATE_LEVEL1 = '" & length & "' and TEMPLATE_ROW >= " & CStr(SelectedRecordId) & ROW_FILTER_END)
                For i As Integer = 0 To drs.Length - 1
                    Dim dr As DataRow = drs(i)
                    If Not TextNormalizer.Normalize(CStr(dr(COL_Details_TEMPLATE_FIELD))).Contains(TYPE_INTANGIBLE) Then
                        Dim l As Integer = CollectNodeIdsByOwner.Add(CDbl(dr(COL_Details_TEMPLATE_ROW)))
                    End If
                Next
            End If

        Catch ex As Exception
            CollectNodeIdsByOwner = New ArrayList
        End Try
    End Function

    ''' <summary>
    ''' Writes pathValue to the lookup rows under the path returned for role, then rolls totals up
    ''' unless role is SlashAddOn. All exceptions are shown in a message box and not rethrown.
    ''' </summary>
    Private Sub SynchronizeRecords(pathValue As Double, role As String, shortPath As String, ByRef cmd As OleDbCommand, calType As String)
        ' Both strings start empty and are passed to ResolveRecordStatus; strMDBRowill then picks
        ' which rows are rewritten and is passed on as the roll-up type.
        Dim strMDBRowill As String = ""
        Try
            ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & odbcDSN, getODBCConnection(), ModuleGeneral.GetMDBPassword)
            Dim sSQL As String
            Dim shortpath_row_VS As String = ""
            ResolveRecordStatus(role, shortPath, calType, shortpath_row_VS, strMDBRowill)

            ' If shortpath_row_VS is still empty, nothing is written and no roll-up runs.
            If StringConverter2.AsString(shortpath_row_VS) <> "" Then

                ' Rows are taken for SelectedRecordId, not for _currentYearId as in
                ' SyncDepreciationRows.
                Dim dr() As DataRow = LookupData.Tables(DeTail_Table).Select("TEMPLATE_LEVEL1 = '" & shortpath_row_VS & "' and TEMPLATE_LEVEL = " & CStr(SelectedRecordId))

                For i As Integer = 0 To dr.Length - 1
                    Dim dr1 As DataRow = dr(i)
                    ' CLIENT_VAL rewrites only rows whose raw field text contains CLIENT_VAL,
                    ' while INDEX_SUBTRACTION or an empty value rewrites only the rows that lack
                    ' it. Any other value writes nothing, but the roll-up below still runs.
                    If strMDBRowill = CLIENT_VAL Then

                        If CStr(dr1(COL_Details_TEMPLATE_FIELD)).Contains(CLIENT_VAL) Then
                            ' The row is deleted and then re-inserted with pathValue; if the
                            ' delete fails, a message is shown and the insert is still attempted.
                            sSQL = DELETE_FROM_DETAILS & AND_TEMPLET_ID & Folder_Templet_ID & AND_TEMPLET_ROW & CStr(CDbl(dr1(COL_Details_TEMPLATE_ROW)))
                            If Not CBool(ServerProxy.ExecuteNonQueryNew(AppSettings.Connection, sSQL, AppSettings.ConnectionStatus, Nothing) = SQL_SUCCESS And StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If

                            ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & odbcDSN, getODBCConnection(), ModuleGeneral.GetMDBPassword)
                            sSQL = INSERT_INTO_DETAILS & AND_TEMPLET_ID & Folder_Templet_ID & Template_Row & CStr(CDbl(dr1(COL_Details_TEMPLATE_ROW))) & Template_FieldName & CStr(pathValue) & Template_End

                            If Not CBool(ServerProxy.ExecuteNonQueryNew(AppSettings.Connection, sSQL, AppSettings.ConnectionStatus, Nothing) = SQL_SUCCESS And StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If
                            ' Reloaded right after each write so the roll-up reads pathValue from
                            ' RemoteResult.
                            RemoteResult = New DataSet
                            sSQL = SELECT_ALL_FROM_DETAIL
                            ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & odbcDSN, getODBCConnection(), ModuleGeneral.GetMDBPassword)
                            ServerProxy.GetDataSet(AppSettings.Connection, sSQL, AppSettings.ConnectionStatus, RemoteResult, "DETAILS")
                        End If

                    ElseIf strMDBRowill = INDEX_SUBTRACTION Or strMDBRowill = "" Then
                        If Not CStr(dr1(COL_Details_TEMPLATE_FIELD)).Contains(CLIENT_VAL) Then
                            ' Same delete-and-insert as above, except that the INSERT text is
                            ' built before the connection is reopened, which does not change what
                            ' is sent.
                            sSQL = DELETE_FROM_DETAILS & AND_TEMPLET_ID & Folder_Templet_ID & AND_TEMPLET_ROW & CStr(CDbl(dr1(COL_Details_TEMPLATE_ROW)))
                            If Not CBool(ServerProxy.ExecuteNonQueryNew(AppSettings.Connection, sSQL, AppSettings.ConnectionStatus, Nothing) = SQL_SUCCESS And StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If

                            sSQL = INSERT_INTO_DETAILS & AND_TEMPLET_ID & Folder_Templet_ID & Template_Row & CStr(CDbl(dr1(COL_Details_TEMPLATE_ROW))) & Template_FieldName & CStr(pathValue) & Template_End
                            ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & odbcDSN, getODBCConnection(), ModuleGeneral.GetMDBPassword)
                            If Not CBool(ServerProxy.ExecuteNonQueryNew(AppSettings.Connection, sSQL, AppSettings.ConnectionStatus, Nothing) = SQL_SUCCESS And StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If

                            ' Both branches reload RemoteResult, which is the set that the
                            ' Current-level roll-up reads.
                            RemoteResult = New DataSet
                            sSQL = SELECT_ALL_FROM_DETAIL
                            ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & odbcDSN, getODBCConnection(), ModuleGeneral.GetMDBPassword)
                            ServerProxy.GetDataSet(AppSettings.Connection, sSQL, AppSettings.ConnectionStatus, RemoteResult, "DETAILS")
                        End If
                    End If

                    ' SlashAddOn writes the value without recomputing any totals.
                    If role <> SlashAddOn Then
                        ' The roll-up always runs at the Current level, with strMDBRowill as the
                        ' type; when that is CLIENT_VAL, the Current branch writes nothing, so
                        ' only the other types update parent totals here.
                        SyncDepreciationRows(CStr(dr1(COL_TAXONOMY_path)), cmd, CInt(AppSettings.Current), strMDBRowill)
                    End If
                Next
            End If

        Catch ex As Exception
            ' Writes already sent for earlier rows stay on the server when a later row fails.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

End Class
