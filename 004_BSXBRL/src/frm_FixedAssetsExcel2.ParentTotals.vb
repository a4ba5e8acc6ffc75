' Rolls amounts up a hierarchy of rows held in SecondaryData and writes the totals back through
' _remoteServer2. ProcessRecords finds the rows under an id, sums the amounts of their parent's
' subtotal rows from ExtraData or LookupData, and writes that sum for each asset id that
' CollectAssetIds returns for the parent. It then reloads the dataset it read from and calls
' itself with the parent's id, so the next level up is rebuilt from fresh data. ProcessAdjustments
' starts this chain by writing one value for matching asset rows and handing each row to
' ProcessRecords in Current mode. SecondaryData, ExtraData, LookupData and _assetDataSet are form
' state shared by all these methods, so a write must be followed by a reload before the next pass
' reads it.
Imports System.Data.OleDb
Imports App

Partial Public Class frm_FixedAssetsExcel2
    Inherits Form

    ''' <summary>
    ''' m picks one of two passes, AppSettings.Original or AppSettings.Current; any other value only
    ''' opens the connection and returns. drillDown goes unchanged into every CollectAssetIds call
    ''' and every recursive call, so one chain keeps the same split of asset rows from start to end.
    ''' </summary>
    Private Sub ProcessRecords(ByVal pvt_id As String, ByRef cmd As OleDbCommand, ByVal m As Integer, Optional ByVal drillDown As String = "")
        ' The connection is opened before any statement runs; later writes re-open it between
        ' calls in the same way.
        _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServiceUrl(), EnumLookup.GetInt(296972))
        Dim sql As String
        Dim parentRow As DataRow
        If (m = CInt(AppSettings.Original)) Then
            Dim isSection As Boolean = StringMatcher.Contains(TextNormalizer.Normalize(pvt_id), ManifestDataHolder.GetString2(46461))
            ' Any exception in this branch ends the whole pass and is shown to the user. Writes
            ' already sent stay in place.
            Try
                ' Rows of SecondaryData under pvt_id in the NameIndex column; when none match, the
                ' loop does nothing, which is one of the ways the upward recursion ends.
                Dim rows() As DataRow = SecondaryData.Tables(0).Select(ManifestDataHolder.GetString2(45226) & pvt_id & ManifestDataHolder.GetString2(45892) & CStr(NameIndex))
                For Each irw As DataRow In rows
                    Try
                        ' The first row matching irw's key is taken as the parent. If no row
                        ' matches, Select returns an empty array, the (0) index throws, and the
                        ' Catch below skips this row.
                        parentRow = SecondaryData.Tables(0).Select(ManifestDataHolder.GetString2(46450) & CStr(irw(ManifestDataHolder.GetString2(46484))))(0)
                        ' A parent whose value equals either constant is skipped, which is where
                        ' the upward walk stops. Or evaluates both sides, so a value that cannot
                        ' be read as a number throws and the row is skipped by the Catch.
                        If CDbl(CStr(SessionState.Clean(parentRow(ManifestDataHolder.GetString2(46484))))) = EnumLookup.GetConstant(296992) Or CDbl(CStr(SessionState.Clean(parentRow(ManifestDataHolder.GetString2(46484))))) = EnumLookup.GetConstant(297000) Then
                            Continue For
                        End If
                    Catch ex As Exception
                        parentRow = Nothing
                        Continue For
                    End Try
                    ' The sum restarts for each irw, so each parent gets only its own subtotal
                    ' rows.
                    Dim amountSum As Double = EnumLookup.GetConstant(297008)
                    ' Subtotal rows are those whose key matches the parent's id column.
                    Dim subTotalData() As DataRow = SecondaryData.Tables(0).Select(ManifestDataHolder.GetString2(46501) & CStr(parentRow(ManifestDataHolder.GetString2(26016))))
                    For Each subT As DataRow In subTotalData
                        ' At most one product is added per subtotal row, because the first asset
                        ' id that passes its test ends the inner loop. Example: asset 5 has no row
                        ' and is skipped; asset 7 has amount 100 and the subtotal row's factor is
                        ' 2, so 200 is added if it differs from the skip constant, and ids after 7
                        ' in that subtotal row are not read.
                        For Each item As Object In CollectAssetIds(CStr(subT(ManifestDataHolder.GetString2(25774))), drillDown)
                            Dim assetId As Integer = CInt(item)
                            ' With the marker only ExtraData is read: both Continue For and Exit
                            ' For leave before the LookupData test below, so that test runs only
                            ' without the marker.
                            If drillDown = ManifestDataHolder.GetString2(45917) Then
                                ' OrElse stops before the (0) index when no ExtraData row exists,
                                ' so a missing asset is skipped instead of throwing.
                                If ExtraData.Tables(0).Select(ManifestDataHolder.GetString2(43199) & assetId.ToString()).Length <= 0 OrElse CDbl(SessionState.Clean(ExtraData.Tables(0).Select(ManifestDataHolder.GetString2(43199) & assetId.ToString())(0)(ManifestDataHolder.GetString2(43218)))) * CDbl(SessionState.Clean(subT(ManifestDataHolder.GetString2(46524)))) = EnumLookup.GetConstant(297044) Then
                                    Continue For
                                End If
                                amountSum += CDbl(SessionState.Clean(ExtraData.Tables(0).Select(ManifestDataHolder.GetString2(43199) & assetId.ToString())(0)(ManifestDataHolder.GetString2(43218)))) * CDbl(SessionState.Clean(subT(ManifestDataHolder.GetString2(46524))))
                                Exit For
                            End If
                            ' Without the marker the amount comes from LookupData; an asset with
                            ' no row there adds nothing and the next id is tried.
                            If LookupData.Tables(0).Select(ManifestDataHolder.GetString2(43199) & assetId.ToString()).Length > 0 Then
                                If CDbl(SessionState.Clean(LookupData.Tables(0).Select(ManifestDataHolder.GetString2(43199) & assetId.ToString())(0)(ManifestDataHolder.GetString2(43218)))) * CDbl(SessionState.Clean(subT(ManifestDataHolder.GetString2(46524)))) <> EnumLookup.GetConstant(297076) Then
                                    amountSum += CDbl(SessionState.Clean(LookupData.Tables(0).Select(ManifestDataHolder.GetString2(43199) & assetId.ToString())(0)(ManifestDataHolder.GetString2(43218)))) * CDbl(SessionState.Clean(subT(ManifestDataHolder.GetString2(46524))))
                                    Exit For
                                End If
                            End If
                        Next
                    Next
                    ' Every asset id under the parent gets the same amountSum written, not a share
                    ' of it.
                    For Each item As Object In CollectAssetIds(CStr(parentRow(ManifestDataHolder.GetString2(25774))), drillDown)
                        Dim childId As Integer = CInt(item)
                        If drillDown = ManifestDataHolder.GetString2(45917) Then
                            ' The statement built from childId runs before the one that carries
                            ' the sum. A call counts as failed when its return differs from the
                            ' expected value or ConnectionStatus is not empty; then check_error
                            ' gets the status and the code goes on to the next statement.
                            sql = ManifestDataHolder.GetString2(45611) & CStr(childId) & ManifestDataHolder.GetString2(43345)
                            If Not (_remoteServer2.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(297100) And CStr(AppSettings.ConnectionStatus) = "") Then
                                Dialog.check_error(AppSettings.ConnectionStatus)
                            End If
                            _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServiceUrl(), EnumLookup.GetInt(297116))
                            ' InvariantCulture keeps a dot as decimal separator, so 1234.5 is
                            ' written as 1234.5 even where the user's locale would give 1234,5,
                            ' keeping the number readable inside the SQL text.
                            sql = ManifestDataHolder.GetString2(46273) & CStr(childId) & ManifestDataHolder.GetString2(43338) & amountSum.ToString(System.Globalization.CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(46171)
                            If Not (_remoteServer2.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(297144) And CStr(AppSettings.ConnectionStatus) = "") Then
                                Dialog.check_error(AppSettings.ConnectionStatus)
                            End If
                            _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServiceUrl(), EnumLookup.GetInt(297160))
                            ' ExtraData is replaced and refilled because the recursive call sums
                            ' from ExtraData in this branch; without the reload the level above
                            ' would be built from the amounts before this write.
                            ExtraData = New DataSet
                            sql = ManifestDataHolder.GetString2(45062)
                            _remoteServer2.GetDataSet(AppSettings.Connection, sql, AppSettings.ConnectionStatus, ExtraData, ManifestDataHolder.GetString2(45131))
                            ' Calling with the parent's id moves the roll-up one level up. The
                            ' call sits inside the per-child loop, so the level above is rebuilt
                            ' once for each child id, and only the last of those passes sees every
                            ' write of this loop.
                            ProcessRecords(CStr(parentRow(ManifestDataHolder.GetString2(25774))), cmd, m, drillDown)
                        Else
                            ' Same sequence as the marker branch with its own statements, feeding
                            ' LookupData instead of ExtraData.
                            sql = ManifestDataHolder.GetString2(45526) & CStr(childId) & ManifestDataHolder.GetString2(43345)
                            If Not (_remoteServer2.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(297164) And CStr(AppSettings.ConnectionStatus) = "") Then
                                Dialog.check_error(AppSettings.ConnectionStatus)
                            End If
                            _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServiceUrl(), EnumLookup.GetInt(297180))
                            sql = ManifestDataHolder.GetString2(46066) & CStr(childId) & ManifestDataHolder.GetString2(43338) & amountSum.ToString(System.Globalization.CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(46171)
                            If Not (_remoteServer2.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(297208) And CStr(AppSettings.ConnectionStatus) = "") Then
                                Dialog.check_error(AppSettings.ConnectionStatus)
                            End If
                            ' LookupData is reloaded here because this branch sums from it, so the
                            ' recursive call below reads the amount just written.
                            LookupData = New DataSet
                            _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServiceUrl(), EnumLookup.GetInt(297224))
                            sql = ManifestDataHolder.GetString2(44984)
                            _remoteServer2.GetDataSet(AppSettings.Connection, sql, AppSettings.ConnectionStatus, LookupData, ManifestDataHolder.GetString2(45037))
                            ProcessRecords(CStr(parentRow(ManifestDataHolder.GetString2(25774))), cmd, m, drillDown)
                        End If
                    Next
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        ElseIf (m = CInt(AppSettings.Current)) Then
            Try
                Dim rows() As DataRow = SecondaryData.Tables(0).Select(ManifestDataHolder.GetString2(45226) & pvt_id & ManifestDataHolder.GetString2(45892) & CStr(NameIndex))
                For Each irw As DataRow In rows
                    Try
                        parentRow = SecondaryData.Tables(0).Select(ManifestDataHolder.GetString2(46450) & CStr(irw(ManifestDataHolder.GetString2(46484))))(0)
                        If CDbl(CStr(SessionState.Clean(parentRow(ManifestDataHolder.GetString2(46484))))) = EnumLookup.GetConstant(297248) Or CDbl(CStr(SessionState.Clean(parentRow(ManifestDataHolder.GetString2(46484))))) = EnumLookup.GetConstant(297256) Then
                            Continue For
                        End If
                    Catch ex As Exception
                        parentRow = Nothing
                        Continue For
                    End Try
                    ' As in the Original pass, the sum restarts for each parent.
                    Dim amountSum As Double = EnumLookup.GetConstant(297264)
                    Dim subTotalData() As DataRow = SecondaryData.Tables(0).Select(ManifestDataHolder.GetString2(46501) & CStr(parentRow(ManifestDataHolder.GetString2(26016))))
                    For Each subT As DataRow In subTotalData
                        For Each item As Object In CollectAssetIds(CStr(subT(ManifestDataHolder.GetString2(25774))), drillDown)
                            Dim assetId As Integer = CInt(item)
                            ' Only the non-marker path exists here, so the LookupData source used
                            ' by the Original pass is never read in this mode.
                            If drillDown <> ManifestDataHolder.GetString2(45917) Then
                                If ExtraData.Tables(0).Select(ManifestDataHolder.GetString2(43199) & assetId.ToString()).Length > 0 Then
                                    If CDbl(SessionState.Clean(ExtraData.Tables(0).Select(ManifestDataHolder.GetString2(43199) & assetId.ToString())(0)(ManifestDataHolder.GetString2(43218)))) * CDbl(SessionState.Clean(subT(ManifestDataHolder.GetString2(46524)))) <> EnumLookup.GetConstant(297300) Then
                                        amountSum += CDbl(SessionState.Clean(ExtraData.Tables(0).Select(ManifestDataHolder.GetString2(43199) & assetId.ToString())(0)(ManifestDataHolder.GetString2(43218)))) * CDbl(SessionState.Clean(subT(ManifestDataHolder.GetString2(46524))))
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    Next
                    ' Each asset id under the parent receives the sum, followed by a reload and a
                    ' recursive call, as in the Original pass.
                    For Each item As Object In CollectAssetIds(CStr(parentRow(ManifestDataHolder.GetString2(25774))), drillDown)
                        Dim childId As Integer = CInt(item)
                        If drillDown <> ManifestDataHolder.GetString2(45917) Then
                            sql = ManifestDataHolder.GetString2(45611) & CStr(childId) & ManifestDataHolder.GetString2(43345)
                            If Not (_remoteServer2.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(297324) And CStr(AppSettings.ConnectionStatus) = "") Then
                                Dialog.check_error(AppSettings.ConnectionStatus)
                            End If
                            ' The connection is re-opened between the two writes, as after every
                            ' write in this method.
                            _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServiceUrl(), EnumLookup.GetInt(297340))
                            sql = ManifestDataHolder.GetString2(46273) & CStr(childId) & ManifestDataHolder.GetString2(43338) & amountSum.ToString(System.Globalization.CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(46171)
                            If Not (_remoteServer2.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(297368) And CStr(AppSettings.ConnectionStatus) = "") Then
                                Dialog.check_error(AppSettings.ConnectionStatus)
                            End If
                            ' ExtraData is refilled before the recursion because the next level
                            ' reads its amounts from it.
                            ExtraData = New DataSet
                            _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServiceUrl(), EnumLookup.GetInt(297384))
                            sql = ManifestDataHolder.GetString2(45062)
                            _remoteServer2.GetDataSet(AppSettings.Connection, sql, AppSettings.ConnectionStatus, ExtraData, ManifestDataHolder.GetString2(45131))
                            ProcessRecords(CStr(parentRow(ManifestDataHolder.GetString2(25774))), cmd, m, drillDown)
                        End If
                    Next
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the ids of asset rows under pvt_id in the NameColumn column, split by whether their
    ''' normalized text holds the marker: with the marker as drillDown only rows holding it are
    ''' kept, otherwise only rows without it, so the two calls give disjoint sets. Ids are stored as
    ''' Double; ProcessRecords turns them back with CInt, which rounds to the nearest integer, e.g.
    ''' 7.0 becomes 7.
    ''' </summary>
    Private Function CollectAssetIds(ByVal pvt_id As String, Optional ByVal drillDown As String = "") As ArrayList
        Dim myData As ArrayList
        Try
            myData = New ArrayList
            If (drillDown = ManifestDataHolder.GetString2(46543)) Then
                ' The filter is built from pvt_id and NameColumn, the same column ProcessRecords
                ' reads through NameIndex.
                Dim row() As DataRow = _assetDataSet.Tables(0).Select(ManifestDataHolder.GetString2(45226) & pvt_id & ManifestDataHolder.GetString2(46588) & NameColumn.ToString() & ManifestDataHolder.GetString2(46627))
                For Each irw As DataRow In row
                    Try
                        ' Text is normalized before the test, so rows are matched on the
                        ' normalized form rather than the raw value.
                        If StringMatcher.Contains(TextNormalizer.Normalize(CStr(irw(ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(46543)) Then
                            myData.Add(CDbl(irw(ManifestDataHolder.GetString2(26016))))
                        End If
                    Catch
                        ' A row whose id or text cannot be read is passed over.
                    End Try
                Next
            Else
                Dim row() As DataRow = _assetDataSet.Tables(0).Select(ManifestDataHolder.GetString2(45226) & pvt_id & ManifestDataHolder.GetString2(46588) & NameColumn.ToString() & ManifestDataHolder.GetString2(46627))
                For Each irw As DataRow In row
                    Try
                        If Not StringMatcher.Contains(TextNormalizer.Normalize(CStr(irw(ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(46543)) Then
                            myData.Add(CDbl(irw(ManifestDataHolder.GetString2(26016))))
                        End If
                    Catch
                        ' A row whose id or text cannot be read is passed over.
                    End Try
                Next
            End If
        Catch ex As Exception
            ' A failure outside the per-row Try gives an empty list, so callers loop zero times
            ' and write nothing.
            myData = New ArrayList
        End Try
        Return myData
    End Function

    ''' <summary>
    ''' Same split as CollectAssetIds, but the filter uses CodeColumn and there is no per-row Try,
    ''' so one unreadable row makes the outer Catch replace the list with an empty one and the ids
    ''' already collected are lost.
    ''' </summary>
    Private Function CollectAssetIdsByYear(ByVal pvt_id As String, Optional ByVal drillDown As String = "") As ArrayList
        Dim myData As ArrayList
        Try
            myData = New ArrayList
            If (drillDown = ManifestDataHolder.GetString2(46543)) Then
                Dim row() As DataRow = _assetDataSet.Tables(0).Select(ManifestDataHolder.GetString2(45226) & pvt_id & ManifestDataHolder.GetString2(46588) & CodeColumn.ToString() & ManifestDataHolder.GetString2(46627))
                For Each irw As DataRow In row
                    If StringMatcher.Contains(TextNormalizer.Normalize(CStr(irw(ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(46543)) Then
                        myData.Add(CDbl(irw(ManifestDataHolder.GetString2(26016))))
                    End If
                Next
            Else
                Dim row() As DataRow = _assetDataSet.Tables(0).Select(ManifestDataHolder.GetString2(45226) & pvt_id & ManifestDataHolder.GetString2(46588) & CodeColumn.ToString() & ManifestDataHolder.GetString2(46627))
                For Each irw As DataRow In row
                    If Not StringMatcher.Contains(TextNormalizer.Normalize(CStr(irw(ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(46543)) Then
                        myData.Add(CDbl(irw(ManifestDataHolder.GetString2(26016))))
                    End If
                Next
            End If
        Catch ex As Exception
            myData = New ArrayList
        End Try
        Return myData
    End Function

    ''' <summary>
    ''' Writes value to each asset row that matches mode under the id found by LookupAssetField,
    ''' reloads ExtraData, then rolls the change up through ProcessRecords in Current mode. Any
    ''' exception ends the method and is shown to the user.
    ''' </summary>
    Private Sub ProcessAdjustments(ByVal value As Double, ByVal pvt_id As String, ByVal RowRelations As String, ByRef cmd As OleDbCommand, ByVal drillDown As String)
        ' mode starts empty, and an empty mode is handled by the non-marker branch below, so rows
        ' without the marker are written when LookupAssetField leaves it empty.
        Dim mode As String = ""
        Try
            _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServiceUrl(), EnumLookup.GetInt(297544))
            Dim sql As String
            Dim oldPVTId As String = ""
            LookupAssetField(pvt_id, RowRelations, drillDown, oldPVTId, mode)
            ' An empty oldPVTId means no rows are selected, so nothing is written and nothing is
            ' rolled up.
            If (oldPVTId <> "") Then
                ' Rows are selected by oldPVTId in CodeColumn, not in the NameColumn column
                ' CollectAssetIds uses.
                Dim rw() As DataRow = _assetDataSet.Tables(0).Select(ManifestDataHolder.GetString2(45226) & oldPVTId & ManifestDataHolder.GetString2(45892) & CStr(CodeColumn))
                For Each irw As DataRow In rw
                    If mode = ManifestDataHolder.GetString2(45917) Then
                        ' The raw text is tested here, without the TextNormalizer.Normalize step
                        ' CollectAssetIds applies, so the two can classify the same row
                        ' differently.
                        If StringMatcher.Contains(CStr(irw(ManifestDataHolder.GetString2(45964))), ManifestDataHolder.GetString2(45917)) Then
                            ' The statement keyed on the row's id runs before the one that writes
                            ' value for that id, and each failure goes to check_error without
                            ' stopping the loop.
                            sql = ManifestDataHolder.GetString2(46176) & CStr(CDbl(irw(ManifestDataHolder.GetString2(26016))))
                            If Not (_remoteServer2.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(297564) And CStr(AppSettings.ConnectionStatus) = "") Then
                                Dialog.check_error(AppSettings.ConnectionStatus)
                            End If
                            _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServiceUrl(), EnumLookup.GetInt(297580))
                            sql = ManifestDataHolder.GetString2(46273) & CStr(CDbl(irw(ManifestDataHolder.GetString2(26016)))) & ManifestDataHolder.GetString2(43338) & value.ToString(System.Globalization.CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(46171)
                            If Not (_remoteServer2.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(297608) And CStr(AppSettings.ConnectionStatus) = "") Then
                                Dialog.check_error(AppSettings.ConnectionStatus)
                            End If
                            ExtraData = New DataSet
                            sql = ManifestDataHolder.GetString2(45062)
                            _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServiceUrl(), EnumLookup.GetInt(297624))
                            _remoteServer2.GetDataSet(AppSettings.Connection, sql, AppSettings.ConnectionStatus, ExtraData, ManifestDataHolder.GetString2(45131))
                        End If
                    ElseIf mode = ManifestDataHolder.GetString2(46394) Or mode = "" Then
                        If Not StringMatcher.Contains(CStr(irw(ManifestDataHolder.GetString2(45964))), ManifestDataHolder.GetString2(45917)) Then
                            sql = ManifestDataHolder.GetString2(46176) & CStr(CDbl(irw(ManifestDataHolder.GetString2(26016))))
                            If Not (_remoteServer2.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(297644) And CStr(AppSettings.ConnectionStatus) = "") Then
                                Dialog.check_error(AppSettings.ConnectionStatus)
                            End If
                            ' The SQL text is built before the connection is re-opened; it does
                            ' not depend on the connection, only the execution does.
                            sql = ManifestDataHolder.GetString2(46273) & CStr(CDbl(irw(ManifestDataHolder.GetString2(26016)))) & ManifestDataHolder.GetString2(43338) & value.ToString(System.Globalization.CultureInfo.InvariantCulture) & ManifestDataHolder.GetString2(46171)
                            _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServiceUrl(), EnumLookup.GetInt(297684))
                            If Not (_remoteServer2.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(297688) And CStr(AppSettings.ConnectionStatus) = "") Then
                                Dialog.check_error(AppSettings.ConnectionStatus)
                            End If
                            ' ExtraData is refilled so the roll-up below sums the value just
                            ' written.
                            ExtraData = New DataSet
                            sql = ManifestDataHolder.GetString2(45062)
                            _remoteServer2.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetServiceUrl(), EnumLookup.GetInt(297704))
                            _remoteServer2.GetDataSet(AppSettings.Connection, sql, AppSettings.ConnectionStatus, ExtraData, ManifestDataHolder.GetString2(45131))
                        End If
                    End If
                    ' The roll-up runs for every selected row, written or not, unless pvt_id
                    ' equals the fixed id tested here; mode is passed as drillDown so the roll-up
                    ' splits asset rows the same way the writes did.
                    If pvt_id <> ManifestDataHolder.GetString2(46429) Then
                        ProcessRecords(CStr(irw(ManifestDataHolder.GetString2(25774))), cmd, CInt(AppSettings.Current), mode)
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

End Class
