' Pushes the values held in DetailData.Tables(0) to the server through _remoteServer2.
' ImportAssets first runs two statements built around BuildFilterText. It then sends every value
' column of the rows selected with AppSettings.Original to ProcessAssetRecord, and those of the
' rows selected with AppSettings.Current to ProcessAdjustments, and finishes with SaveAssetRows.
' ProcessAssetRecord gets a code from LookupAssetField, runs statements keyed on the matching
' _assetDataSet rows, reloads LookupData or ExtraData, and passes each row on to ProcessRecords.
' Each server call is preceded by InitialiseConn, and failures are reported from
' AppSettings.ConnectionStatus through MessageDisplayer.
Imports System.Data.OleDb
Imports RemoteClass
Imports App

Partial Public Class frm_FixedAssetsExcel2
    Inherits Form

    ''' <summary>
    ''' Steps run strictly in order: two server statements, then the Original rows, then the Current
    ''' rows, then SaveAssetRows. An exception anywhere shows its message and skips every later
    ''' step, SaveAssetRows included.
    ''' </summary>
    Private Sub ImportAssets()
        ' The connection is re-initialised before each statement, with a different
        ' ManifestKeyHolder value at each call site.
        _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServerName(), ManifestKeyHolder.GetInt(296552))
        Dim strsql As String
        Try
            strsql = ManifestDataHolder.GetString2(45526) & BuildFilterText() & ManifestDataHolder.GetString2(43345)
            ' A message appears unless ExecuteNonQueryNew returns exactly 1 and the status is
            ' blank, so a statement touching 0 or 2 rows also shows it. Processing continues
            ' either way.
            If Not (_remoteServer2.ExecuteNonQueryNew(AppSettings.Connection, strsql, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                Dim Result As DialogResult = MessageDisplayer.ShowMessage(AppSettings.ConnectionStatus)
            End If
            _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServerName(), ManifestKeyHolder.GetInt(296572))

            strsql = ManifestDataHolder.GetString2(45611) & BuildFilterText() & ManifestDataHolder.GetString2(43345)
            If Not (_remoteServer2.ExecuteNonQueryNew(AppSettings.Connection, strsql, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                Dim Result As DialogResult = MessageDisplayer.ShowMessage(AppSettings.ConnectionStatus)
            End If
            ' Select applies a filter built from a stored string and AppSettings.Original, with a
            ' sort order as its second argument, so rows are processed in that order.
            Dim dr() As DataRow = DetailData.Tables(0).Select(ManifestDataHolder.GetString2(45712) & AppSettings.Original, ManifestDataHolder.GetString2(45729))
            Dim dr1 As DataRow

            For Each dr1 In dr
                Dim col17 As DataColumn

                For Each col17 In dr1.Table.Columns
                    ' Eight columns are excluded here, ItemCode and PARENTITEMCODE among them;
                    ' every other column is treated as a value for the row's ItemCode.
                    If col17.ColumnName <> ManifestDataHolder.GetString2(45762) And col17.ColumnName <> "ItemCode" And col17.ColumnName <> ManifestDataHolder.GetString2(45816) And col17.ColumnName <> "PARENTITEMCODE" And col17.ColumnName <> ManifestDataHolder.GetString2(45848) And col17.ColumnName <> ManifestDataHolder.GetString2(45859) And col17.ColumnName <> ManifestDataHolder.GetString2(45870) And col17.ColumnName <> ManifestDataHolder.GetString2(45881) Then
                        ' Val turns non-numeric text into 0 and reads leading digits only, so
                        ' "12.5abc" becomes 12.5. The trimmed column name is what LookupAssetField
                        ' uses to find a code.
                        ProcessAssetRecord(Val(SessionState.Clean(dr1.Item(col17.ColumnName))), Trim(SessionState.Clean(dr1.Item("ItemCode"))), Trim(SessionState.Clean(col17.ColumnName)), Command, SessionState.Clean(dr1.Item("PARENTITEMCODE")))
                    End If
                Next col17

            Next
            ' This repeats the loop above for the rows matching AppSettings.Current, but each
            ' value goes to ProcessAdjustments instead.
            Dim dr2() As DataRow = DetailData.Tables(0).Select(ManifestDataHolder.GetString2(45712) & AppSettings.Current, ManifestDataHolder.GetString2(45729))
            Dim dr12 As DataRow

            For Each dr12 In dr2
                Dim col172 As DataColumn

                For Each col172 In dr12.Table.Columns
                    If col172.ColumnName <> ManifestDataHolder.GetString2(45762) And col172.ColumnName <> "ItemCode" And col172.ColumnName <> ManifestDataHolder.GetString2(45816) And col172.ColumnName <> "PARENTITEMCODE" And col172.ColumnName <> ManifestDataHolder.GetString2(45848) And col172.ColumnName <> ManifestDataHolder.GetString2(45859) And col172.ColumnName <> ManifestDataHolder.GetString2(45870) And col172.ColumnName <> ManifestDataHolder.GetString2(45881) Then
                        ProcessAdjustments(Val(SessionState.Clean(dr12.Item(col172.ColumnName))), Trim(SessionState.Clean(dr12.Item("ItemCode"))), Trim(SessionState.Clean(col172.ColumnName)), Command, SessionState.Clean(dr12.Item("PARENTITEMCODE")))
                    End If
                Next col172

            Next
            ' This runs only if nothing above threw.
            SaveAssetRows()

        Catch ex As Exception
            Dim Result As DialogResult = MessageDisplayer.ShowMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' For one value, item and column, this updates every _assetDataSet row that matches the code
    ''' found by LookupAssetField. Which statements run depends on strescapecode and on whether the
    ''' row's field contains the stored marker string. Any exception, such as CDbl failing on a
    ''' non-numeric row id, ends the remaining rows for this call and shows its message.
    ''' </summary>
    Private Sub ProcessAssetRecord(ByVal Value As Double, ByVal ItemCode As String, ByVal colname As String, ByRef sqlcmd As OleDbCommand, ByVal Parentitemcode As String)
        Dim strescapecode As String = ""
        Try
            _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServerName(), ManifestKeyHolder.GetInt(296744))

            Dim strsqlco As String
            Dim co_cd As String = ""
            ' co_cd and strescapecode start empty and are read only after this call; a blank co_cd
            ' makes the method do nothing further.
            LookupAssetField(ItemCode, colname, Parentitemcode, co_cd, strescapecode)
            If Trim(co_cd) <> "" Then

                ' The filter combines co_cd with CodeColumn, so only rows carrying both that code
                ' and that column are processed.
                Dim dr() As DataRow = _assetDataSet.Tables(0).Select(ManifestDataHolder.GetString2(45226) & co_cd & ManifestDataHolder.GetString2(45892) & CStr(CodeColumn))
                Dim dr1 As DataRow
                For Each dr1 In dr
                    ' With the marker escape code, both marker states of the row run a statement
                    ' pair: a marked row refreshes LookupData and an unmarked row refreshes
                    ' ExtraData.
                    If strescapecode = ManifestDataHolder.GetString2(45917) Then
                        If CStr(dr1.Item(ManifestDataHolder.GetString2(45964))).Contains(ManifestDataHolder.GetString2(45917)) Then
                            ' The first statement of each pair takes only the row id; the second
                            ' adds Value.
                            strsqlco = ManifestDataHolder.GetString2(45985) & CStr(CDbl(dr1.Item(ManifestDataHolder.GetString2(26016))))
                            If Not (_remoteServer2.ExecuteNonQueryNew(AppSettings.Connection, strsqlco, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                                Dim Result As DialogResult = MessageDisplayer.ShowMessage(AppSettings.ConnectionStatus)
                            End If
                            _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServerName(), ManifestKeyHolder.GetInt(296764))
                            ' The row id goes through CDbl and CStr, so an id of 12 is written
                            ' as "12". Value is formatted using the invariant culture.
                            strsqlco = ManifestDataHolder.GetString2(46066) & CStr(CDbl(dr1.Item(ManifestDataHolder.GetString2(26016)))) & ManifestDataHolder.GetString2(43338) & Value.ToString(System.Globalization.CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(46171)
                            If Not (_remoteServer2.ExecuteNonQueryNew(AppSettings.Connection, strsqlco, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                                Dim Result As DialogResult = MessageDisplayer.ShowMessage(AppSettings.ConnectionStatus)
                            End If
                            ' The DataSet is replaced rather than cleared, so rows from the
                            ' earlier load are not kept.
                            LookupData = New DataSet()
                            _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServerName(), ManifestKeyHolder.GetInt(296808))
                            strsqlco = ManifestDataHolder.GetString2(44984)
                            _remoteServer2.GetDataSet(AppSettings.Connection, strsqlco, AppSettings.ConnectionStatus, LookupData, ManifestDataHolder.GetString2(45037))
                        Else
                            strsqlco = ManifestDataHolder.GetString2(46176) & CStr(CDbl(dr1.Item(ManifestDataHolder.GetString2(26016))))
                            If Not (_remoteServer2.ExecuteNonQueryNew(AppSettings.Connection, strsqlco, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                                Dim Result As DialogResult = MessageDisplayer.ShowMessage(AppSettings.ConnectionStatus)
                            End If
                            _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServerName(), ManifestKeyHolder.GetInt(296828))
                            ' Because of the invariant culture, 1234.5 is written as 1234.5 even
                            ' under a locale that writes 1234,5.
                            strsqlco = ManifestDataHolder.GetString2(46273) & CStr(CDbl(dr1.Item(ManifestDataHolder.GetString2(26016)))) & ManifestDataHolder.GetString2(43338) & Value.ToString(System.Globalization.CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(46171)
                            If Not (_remoteServer2.ExecuteNonQueryNew(AppSettings.Connection, strsqlco, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                                Dim Result As DialogResult = MessageDisplayer.ShowMessage(AppSettings.ConnectionStatus)
                            End If
                            ExtraData = New DataSet()
                            _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServerName(), ManifestKeyHolder.GetInt(296872))
                            strsqlco = ManifestDataHolder.GetString2(45062)
                            _remoteServer2.GetDataSet(AppSettings.Connection, strsqlco, AppSettings.ConnectionStatus, ExtraData, ManifestDataHolder.GetString2(45131))

                        End If
                    ElseIf strescapecode = "Update" Or strescapecode = "" Then

                        If Not CStr(dr1.Item(ManifestDataHolder.GetString2(45964))).Contains(ManifestDataHolder.GetString2(45917)) Then
                            strsqlco = ManifestDataHolder.GetString2(45985) & CStr(CDbl(dr1.Item(ManifestDataHolder.GetString2(26016))))
                            If Not (_remoteServer2.ExecuteNonQueryNew(AppSettings.Connection, strsqlco, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                                Dim Result As DialogResult = MessageDisplayer.ShowMessage(AppSettings.ConnectionStatus)
                            End If
                            strsqlco = ManifestDataHolder.GetString2(46066) & CStr(CDbl(dr1.Item(ManifestDataHolder.GetString2(26016)))) & ManifestDataHolder.GetString2(43338) & Value.ToString(System.Globalization.CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(46171)
                            ' Re-initialising after the string is built has the same effect as
                            ' before it, since the text does not depend on the connection.
                            _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServerName(), ManifestKeyHolder.GetInt(296932))
                            If Not (_remoteServer2.ExecuteNonQueryNew(AppSettings.Connection, strsqlco, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "") Then
                                Dim Result As DialogResult = MessageDisplayer.ShowMessage(AppSettings.ConnectionStatus)
                            End If
                            LookupData = New DataSet()
                            _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServerName(), ManifestKeyHolder.GetInt(296952))
                            strsqlco = ManifestDataHolder.GetString2(44984)
                            _remoteServer2.GetDataSet(AppSettings.Connection, strsqlco, AppSettings.ConnectionStatus, LookupData, ManifestDataHolder.GetString2(45037))
                        End If

                    End If
                    ' ProcessRecords runs for every selected row whichever branch ran, unless
                    ' ItemCode equals the stored string compared here. It is always passed
                    ' AppSettings.Original converted to Integer.
                    If ItemCode <> ManifestDataHolder.GetString2(46429) Then
                        ProcessRecords(CStr(dr1.Item(ManifestDataHolder.GetString2(25774))), sqlcmd, CInt(AppSettings.Original), strescapecode)
                    End If
                Next
            End If
        Catch ex As Exception
            Dim Result As DialogResult = MessageDisplayer.ShowMessage(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' This returns a field of the first _assetDataSet row whose filter matches code. If no row
    ''' matches, indexing (0) throws here, and the exception is not caught in this function. A
    ''' DBNull field makes CStr throw as well.
    ''' </summary>
    Private Function LookupAssetCode(ByVal code As Integer) As String
        Dim OpeningWDV As String = CStr(_assetDataSet.Tables(0).Select(ManifestDataHolder.GetString2(46450) & CStr(code))(0).Item(ManifestDataHolder.GetString2(45964)))
        Return OpeningWDV
    End Function

End Class
