' Writes the edited asset grid back to the database. LoadAssets first runs two statements for the
' items BuildSelectedItems returns, then sends each value cell of the original rows and then of
' the current rows in the first table of _detailData to a per-cell writer, and calls PostBalances
' at the end. SyncAssetRecords handles the original rows: it gets a group and a short description
' from ResolveRecordStatus, rewrites one stored value for each matching LookupData row, and
' reloads _addedData or RemoteResult. Each database call re-initialises AppSettings.Connection
' first and reports its status through AppSettings.ConnectionStatus.
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraSpreadsheet.Commands
Imports App

Partial Public Class Frm_InTangibleAsstets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears earlier entries, saves every value column of the original rows and then of the
    ''' current rows, and posts balances last. An exception at any step ends the method with a message, so
    ''' PostBalances is skipped.
    ''' </summary>
    Private Sub LoadAssets()
        ' Every statement in this file is preceded by a fresh InitialiseConn with the same
        ' connection string built from the company id. Only the final integer taken from
        ' EnumLookup differs between the calls.
        ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetProviderName(), EnumLookup.GetInt(27644))
        Dim sql As String

        Try

            ' The statement is assembled as text: a stored prefix, the selected items, then a
            ' stored suffix.
            sql = ManifestDataHolder.GetString2(45526) & BuildSelectedItems() & ManifestDataHolder.GetString2(43345)

            ' The status message is shown only when the call returns exactly 1 and
            ' ConnectionStatus is non-empty. Any other return value passes silently.
            If Not (ServerProxy.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) <> 1 Or StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                MessageBox.Show(AppSettings.ConnectionStatus)
            End If
            ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetProviderName(), EnumLookup.GetInt(27664))
            ' The second statement targets the same selected items and uses the same suffix, but
            ' it has its own prefix.
            sql = ManifestDataHolder.GetString2(45611) & BuildSelectedItems() & ManifestDataHolder.GetString2(43345)
            If Not (ServerProxy.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) <> 1 Or StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                MessageBox.Show(AppSettings.ConnectionStatus)
            End If

            ' DataTable.Select takes a filter and then a sort expression. The filter text ends
            ' with AppSettings.Original, so only rows in that state are taken, in the stored sort
            ' order.
            Dim _usercon As DataRow() = CType(_detailData.Tables(0), System.Data.DataTable).Select(ManifestDataHolder.GetString2(45712) & AppSettings.Original, ManifestDataHolder.GetString2(45729))
            For Each row As DataRow In _usercon
                For Each dc As DataColumn In row.Table.Columns
                    ' Eight column names are excluded, and every other column counts as a value
                    ' cell. Two of the excluded columns are still read on each row: one supplies
                    ' the pbc argument and the other supplies the code level. Because the
                    ' comparisons use And rather than AndAlso, all eight are evaluated every time.
                    If dc.ColumnName <> ManifestDataHolder.GetString2(45762) And dc.ColumnName <> ManifestDataHolder.GetString2(45787) And dc.ColumnName <> ManifestDataHolder.GetString2(45816) And dc.ColumnName <> ManifestDataHolder.GetString2(45839) And dc.ColumnName <> ManifestDataHolder.GetString2(45848) And dc.ColumnName <> ManifestDataHolder.GetString2(45859) And dc.ColumnName <> ManifestDataHolder.GetString2(45870) And dc.ColumnName <> ManifestDataHolder.GetString2(45881) Then

                        ' The cell is converted with CDbl, so a cell that SessionState.Clean
                        ' cannot turn into a number throws. That exception ends the whole load in
                        ' the Catch below. _command is passed by reference, so the writer may
                        ' replace it.
                        SyncAssetRecords(CDbl(SessionState.Clean(row.Item(dc.ColumnName))), StringConverter2.AsString(SessionState.Clean(row.Item(ManifestDataHolder.GetString2(45787)))), StringConverter2.AsString(SessionState.Clean(dc.ColumnName)), _command, SessionState.Clean(row.Item(ManifestDataHolder.GetString2(45839))))

                    End If
                Next
            Next

            ' The filter is the same except that it ends with AppSettings.Current. These rows go
            ' to SynchronizeRecords instead of SyncAssetRecords.
            Dim _usercon2 As DataRow() = CType(_detailData.Tables(0), System.Data.DataTable).Select(ManifestDataHolder.GetString2(45712) & AppSettings.Current, ManifestDataHolder.GetString2(45729))
            For Each row As DataRow In _usercon2
                For Each dc As DataColumn In row.Table.Columns
                    If dc.ColumnName <> ManifestDataHolder.GetString2(45762) And dc.ColumnName <> ManifestDataHolder.GetString2(45787) And dc.ColumnName <> ManifestDataHolder.GetString2(45816) And dc.ColumnName <> ManifestDataHolder.GetString2(45839) And dc.ColumnName <> ManifestDataHolder.GetString2(45848) And dc.ColumnName <> ManifestDataHolder.GetString2(45859) And dc.ColumnName <> ManifestDataHolder.GetString2(45870) And dc.ColumnName <> ManifestDataHolder.GetString2(45881) Then

                        SynchronizeRecords(CDbl(SessionState.Clean(row.Item(dc.ColumnName))), StringConverter2.AsString(SessionState.Clean(row.Item(ManifestDataHolder.GetString2(45787)))), StringConverter2.AsString(SessionState.Clean(dc.ColumnName)), _command, SessionState.Clean(row.Item(ManifestDataHolder.GetString2(45839))))

                    End If
                Next
            Next

            ' PostBalances runs only after both passes have finished.
            PostBalances()

        Catch ex As Exception
            ' Any failure, including one rethrown by SyncAssetRecords, is reported here as a
            ' message box and goes no further.
            MessageBox.Show(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Writes one value for every lookup row in the group that ResolveRecordStatus yields for pbc,
    ''' field and code level, then syncs depreciation rows. Errors are passed to the caller.
    ''' </summary>
    Private Sub SyncAssetRecords(_value As Double, pbc As String, field As String, ByRef comm As OleDbCommand, _CodeLevel As String)


        ' _ShortDesc and _Group start empty and are handed to ResolveRecordStatus. The branches
        ' below test whatever values they hold afterwards.
        Dim _ShortDesc As String = ""

        Try

            ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetProviderName(), EnumLookup.GetInt(27836))

            Dim sql As String
            Dim _Group As String = ""

            ResolveRecordStatus(pbc, field, _CodeLevel, _Group, _ShortDesc)

            ' If _Group is still empty, nothing is written for this cell and no depreciation rows
            ' are synced.
            If StringConverter2.AsString(_Group) <> "" Then

                ' The filter joins a stored prefix, the group, a stored connector and
                ' SelectedRecordId, so only lookup rows of this group for the selected record are
                ' visited.
                Dim _userConLI2 As DataRow() = CType(LookupData.Tables(0), System.Data.DataTable).Select(ManifestDataHolder.GetString2(45226) & _Group & ManifestDataHolder.GetString2(45892) & SelectedRecordId)

                For Each row As DataRow In _userConLI2
                    ' If the short description equals the stored marker, every row of the group is
                    ' written. The branch taken depends on whether the row's description column
                    ' contains that marker.
                    If _ShortDesc = ManifestDataHolder.GetString2(45917) Then
                        If CStr(row(ManifestDataHolder.GetString2(45964))).Contains(ManifestDataHolder.GetString2(45917)) Then
                            ' The row id comes from column 26016, converted with DoubleConverter
                            ' and appended as text. Each write is a pair: a statement on the id,
                            ' then a second statement carrying the id and _value.
                            sql = ManifestDataHolder.GetString2(45985) & DoubleConverter.ToDouble(row(ManifestDataHolder.GetString2(26016)))
                            If Not (ServerProxy.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) <> 1 Or StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If
                            ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetProviderName(), EnumLookup.GetInt(27856))
                            sql = ManifestDataHolder.GetString2(46066) & DoubleConverter.ToDouble(row(ManifestDataHolder.GetString2(26016))) & ManifestDataHolder.GetString2(43338) & _value & ManifestDataHolder.GetString2(46171)
                            If Not (ServerProxy.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) <> 1 Or StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If
                            ' Once a marked row is written, _addedData is replaced by a new
                            ' DataSet and reloaded with a fixed query.
                            _addedData = New DataSet
                            ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetProviderName(), EnumLookup.GetInt(27900))
                            sql = ManifestDataHolder.GetString2(44984)
                            ServerProxy.GetDataSet(AppSettings.Connection, sql, AppSettings.ConnectionStatus, _addedData, ManifestDataHolder.GetString2(45037))
                        Else
                            ' Rows without the marker use a different pair of statements, and
                            ' RemoteResult is reloaded instead of _addedData.
                            sql = ManifestDataHolder.GetString2(46176) & DoubleConverter.ToDouble(row(ManifestDataHolder.GetString2(26016)))
                            If Not (ServerProxy.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) <> 1 Or StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If
                            ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetProviderName(), EnumLookup.GetInt(27920))
                            sql = ManifestDataHolder.GetString2(46273) & DoubleConverter.ToDouble(row(ManifestDataHolder.GetString2(26016))) & ManifestDataHolder.GetString2(43338) & _value & ManifestDataHolder.GetString2(46171)
                            If Not (ServerProxy.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) <> 1 Or StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If
                            RemoteResult = New DataSet
                            ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetProviderName(), EnumLookup.GetInt(27964))
                            sql = ManifestDataHolder.GetString2(45062)
                            ServerProxy.GetDataSet(AppSettings.Connection, sql, AppSettings.ConnectionStatus, RemoteResult, ManifestDataHolder.GetString2(45131))
                        End If
                    ElseIf _ShortDesc = ManifestDataHolder.GetString2(46394) Or _ShortDesc = "" Then
                        If Not CStr(row(ManifestDataHolder.GetString2(45964))).Contains(ManifestDataHolder.GetString2(45917)) Then
                            sql = ManifestDataHolder.GetString2(45985) & DoubleConverter.ToDouble(row(ManifestDataHolder.GetString2(26016)))
                            If Not (ServerProxy.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) <> 1 Or StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If
                            ' This time the statement text is built before the connection is
                            ' re-initialised. The call order is otherwise the same as in the
                            ' marked-row branch.
                            sql = ManifestDataHolder.GetString2(46066) & DoubleConverter.ToDouble(row(ManifestDataHolder.GetString2(26016))) & ManifestDataHolder.GetString2(43338) & _value & ManifestDataHolder.GetString2(46171)
                            ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetProviderName(), EnumLookup.GetInt(28024))
                            If Not (ServerProxy.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) <> 1 Or StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If
                            _addedData = New DataSet
                            ServerProxy.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetProviderName(), EnumLookup.GetInt(28044))
                            sql = ManifestDataHolder.GetString2(44984)
                            ServerProxy.GetDataSet(AppSettings.Connection, sql, AppSettings.ConnectionStatus, _addedData, ManifestDataHolder.GetString2(45037))
                        End If
                    End If
                    ' Depreciation rows are synced for every row in the group unless pbc equals
                    ' the stored excluded value. The row's 25774 column is passed as text, along
                    ' with AppSettings.Original converted with CInt.
                    If pbc <> ManifestDataHolder.GetString2(46429) Then
                        SyncDepreciationRows(CStr(row(ManifestDataHolder.GetString2(25774))), comm, CInt(AppSettings.Original), _ShortDesc)
                    End If
                Next
            End If

        Catch ex As Exception
            ' Throw without an argument rethrows the exception with its original stack trace, and
            ' LoadAssets's handler shows it.
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Filters LookupData by a stored prefix followed by the code level and returns the description
    ''' column of the first match. If no row matches, indexing (0) throws. A DBNull description
    ''' makes CStr throw.
    ''' </summary>
    Private Function GetAssetCode(_CodeLevel As Integer) As String
        Dim _Description As String = CStr(CType(LookupData.Tables(0), System.Data.DataTable).Select(ManifestDataHolder.GetString2(46450) & _CodeLevel)(0)(ManifestDataHolder.GetString2(45964)))

        Return _Description
    End Function
End Class
