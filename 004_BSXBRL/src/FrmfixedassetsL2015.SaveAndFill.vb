' Saves fixed-asset figures to a remote server, fills two spreadsheets from category rows, and
' sets Button2's visibility from a status query. SaveAssetsToServer and FillExcelSheet both derive
' wTDType from WebCombo1's selected index, choosing AppSettings.Current or AppSettings.Original,
' so the same selection drives what is saved and what is shown. SaveAssetsToServer walks RowList,
' resolves each entry to a value through AssetDataSet, checks the server's rows for FieldLabel,
' and sends one of two command forms. LoadStatusData swaps in an empty DataSet on any failure, so
' its button logic always has a set to test.
Imports App

Partial Public Class FrmfixedassetsL2015
    Inherits Form

    ''' <summary>
    ''' Errors are reported by message box and never passed to the caller, so the caller cannot tell
    ''' how many entries were saved. Each pass sends at most one command, and only when the entry's
    ''' value passes the threshold and the server already holds a matching row.
    ''' </summary>
    Private Sub SaveAssetsToServer(ByVal hc As RemoteClass.RemoteServer)
        ' The If below assigns wTDType on both branches, so this starting value is always
        ' overwritten and only WebCombo1's index decides it.
        Dim wTDType As Int32 = EnumLookup.GetInt(56344)

        If WebCombo1.SelectedIndex = EnumLookup.GetInt(56348) Then
            wTDType = CInt(AppSettings.Current)
        Else
            wTDType = CInt(AppSettings.Original)
        End If

        Dim t As Int32
        Dim col As Double
        Dim add_period, cur_period As String
        Dim sqlcommand As String = ""
        ' A fresh DataSet is created before every server read, so tables from one read never mix
        ' with the next.
        Dim H_DataSet As DataSet = New DataSet()
        Try
            Dim sqlstr As String
            ' Each pass handles one RowList entry t and reads from the server twice, once at the
            ' top and once at the bottom, so every pass costs at least two round trips even when
            ' nothing is sent.
            For t = EnumLookup.GetInt(56356) To RowList.Count - EnumLookup.GetInt(56352) Step EnumLookup.GetInt(56884)

                ' FieldLabel is joined straight into the query text and is also passed to
                ' GetDataSet, so it must hold text the server accepts in both places.
                sqlstr = ManifestDataHolder.GetString2(55143) & FieldLabel & ManifestDataHolder.GetString2(4552)
                H_DataSet = New DataSet()
                hc.GetDataSet(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, H_DataSet, FieldLabel)
                ' A value in this cell that CDbl cannot read, or a filter that matches no row,
                ' throws to the outer Catch. That ends the whole loop, so the remaining groups are
                ' not sent, and the error is shown.
                col = CDbl(SessionState.Clean(AssetDataSet.Tables(EnumLookup.GetInt(56360)).Select(CStr(ManifestDataHolder.GetString2(55172) & RowList(t)))(EnumLookup.GetInt(56364))(ManifestDataHolder.GetString2(55183))))
                ' An entry whose value is not above this constant gets no command, but the read at
                ' the bottom of the pass still runs for it.
                If col > EnumLookup.GetConstant(56368) Then
                    ' add_period and cur_period are only used by the second command form. If no
                    ' row matches col, indexing the empty Select result throws to the outer Catch
                    ' and ends the loop.
                    add_period = CStr(AssetDataSet.Tables(EnumLookup.GetInt(56376)).Select(ManifestDataHolder.GetString2(55172) & col)(EnumLookup.GetInt(56380))(EnumLookup.GetInt(56384)))
                    cur_period = CStr(AssetDataSet.Tables(EnumLookup.GetInt(56388)).Select(ManifestDataHolder.GetString2(55172) & col)(EnumLookup.GetInt(56392))(EnumLookup.GetInt(56396)))

                    ' A command is built only if the fresh server data has a row matching both
                    ' RowList(t) and wTDType. Otherwise the entry is skipped without any message.
                    If H_DataSet.Tables(EnumLookup.GetInt(56400)).Select(CStr(ManifestDataHolder.GetString2(55200) & RowList(t) & ManifestDataHolder.GetString2(55229) & wTDType)).Length > EnumLookup.GetInt(56404) Then

                        Try
                            ' A DBNull in any field read below makes CStr or CDbl throw. The inner
                            ' Catch then shows the error and skips only this group, and the loop
                            ' goes on to the next one.
                            Dim Dr_FOA As DataRow = H_DataSet.Tables(EnumLookup.GetInt(56408)).Select(CStr(ManifestDataHolder.GetString2(55200) & RowList(t) & ManifestDataHolder.GetString2(55229) & wTDType))(EnumLookup.GetInt(56412))

                            ' Picks the command form. When the server already has a row matching
                            ' col and wTDType, each field value is placed after its own text
                            ' fragment, ending with col and wTDType. Otherwise col, both periods
                            ' and the field values are joined by a repeated fragment. Both forms
                            ' read the same Dr_FOA fields but in different orders, so a new field
                            ' must go into each form at the place that form's order requires.
                            If H_DataSet.Tables(EnumLookup.GetInt(56416)).Select(ManifestDataHolder.GetString2(55200) & col & ManifestDataHolder.GetString2(55229) & wTDType).Length > EnumLookup.GetInt(56420) Then
                                ' Each value passes through CDbl, so only numbers reach the
                                ' command text. Joining a Double with & formats it by the current
                                ' culture, so the text depends on the machine's number format.
                                sqlcommand = ManifestDataHolder.GetString2(55258) & FieldLabel & _
                                      ManifestDataHolder.GetString2(55273) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(46634)))) & _
                                      ManifestDataHolder.GetString2(55360) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(46671)))) & _
                                      ManifestDataHolder.GetString2(55405) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(46756)))) & _
                                      ManifestDataHolder.GetString2(55452) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(46818)))) & _
                                      ManifestDataHolder.GetString2(55535) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(46857)))) & _
                                      ManifestDataHolder.GetString2(55604) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(46977)))) & _
                                      ManifestDataHolder.GetString2(55681) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(47103)))) & _
                                      ManifestDataHolder.GetString2(55730) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(47251)))) & _
                                      ManifestDataHolder.GetString2(55773) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(47625)))) & _
                                      ManifestDataHolder.GetString2(55834) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(47652)))) & _
                                      ManifestDataHolder.GetString2(55905) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(47685)))) & _
                                      ManifestDataHolder.GetString2(55998) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(47778)))) & _
                                      ManifestDataHolder.GetString2(56091) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(53707)))) & _
                                      ManifestDataHolder.GetString2(56148) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(53761)))) & _
                                      ManifestDataHolder.GetString2(56219) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(53794)))) & _
                                      ManifestDataHolder.GetString2(56298) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(53831)))) & _
                                      ManifestDataHolder.GetString2(56365) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(53862)))) & _
                                      ManifestDataHolder.GetString2(56408) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(53732)))) & _
                                      ManifestDataHolder.GetString2(56471) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(47385)))) & _
                                      ManifestDataHolder.GetString2(56500) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(47457)))) & _
                                      ManifestDataHolder.GetString2(56529) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(47531)))) & _
                                      ManifestDataHolder.GetString2(56558) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(53974)))) & _
                                      ManifestDataHolder.GetString2(56623) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(54003)))) & _
                                      ManifestDataHolder.GetString2(56761) & col & _
                                      ManifestDataHolder.GetString2(56806) & wTDType.ToString()
                            Else
                                ' In this form wTDType sits between the twelfth and thirteenth
                                ' field values, and the fields read from 53732 and 53862 come in
                                ' the opposite order to the first form. The closing fragment ends
                                ' the list.
                                sqlcommand = ManifestDataHolder.GetString2(50254) & FieldLabel & _
                                      ManifestDataHolder.GetString2(73543) & col.ToString() & _
                                      ManifestDataHolder.GetString2(57649) & cur_period & _
                                      ManifestDataHolder.GetString2(57649) & add_period & _
                                      ManifestDataHolder.GetString2(57656) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(46634)))) & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(46671)))) & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(46756)))) & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(46818)))) & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(46857)))) & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(46977)))) & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(47103)))) & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(47251)))) & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(47625)))) & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(47652)))) & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(47685)))) & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(47778)))) & _
                                      ManifestDataHolder.GetString2(4555) & wTDType & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(47385)))) & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(47457)))) & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(CStr(Dr_FOA(ManifestDataHolder.GetString2(47531)))) & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(Dr_FOA(ManifestDataHolder.GetString2(53707))) & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(Dr_FOA(ManifestDataHolder.GetString2(53761))) & _
                                      ManifestDataHolder.GetString2(4563) & CDbl(Dr_FOA(ManifestDataHolder.GetString2(53794))) & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(Dr_FOA(ManifestDataHolder.GetString2(53831))) & _
                                      ManifestDataHolder.GetString2(4563) & CDbl(Dr_FOA(ManifestDataHolder.GetString2(53732))) & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(Dr_FOA(ManifestDataHolder.GetString2(53862))) & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(Dr_FOA(ManifestDataHolder.GetString2(53974))) & _
                                      ManifestDataHolder.GetString2(4555) & CDbl(Dr_FOA(ManifestDataHolder.GetString2(54003))) & _
                                      ManifestDataHolder.GetString2(43345)
                            End If

                            ' Counts as success only when the returned value equals the lookup and
                            ' ConnectionStatus is empty afterwards. Otherwise the status text is
                            ' shown, and the loop moves on to the next entry either way.
                            If Not (hc.ExecuteNonQueryNew(AppSettings.Connection, sqlcommand, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(56868) And StringConverter2.AsString(AppSettings.ConnectionStatus) = "") Then
                                MessageBox.Show(AppSettings.ConnectionStatus)
                            End If

                        Catch ex As Exception
                            ' Only this entry is abandoned here. Control goes on to the
                            ' bottom-of-loop read and then the next pass.
                            MessageBox.Show(ex.Message)
                        End Try

                    End If
                End If

                sqlstr = ManifestDataHolder.GetString2(57681) & FieldLabel & ManifestDataHolder.GetString2(57732) & wTDType
                H_DataSet = New DataSet()
                hc.GetDataSet(AppSettings.Connection, sqlstr, AppSettings.ConnectionStatus, H_DataSet, FieldLabel)
            Next
        Catch ex As Exception
            ' Failures from either GetDataSet call, or from the lookups outside the inner Try,
            ' land here and stop every remaining entry.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

#Region "ban khai mau cu"
    ''' <summary>
    ''' Returns "" for empty input, and also for Nothing, because VB string equality treats Nothing
    ''' as equal to "". Otherwise it removes every occurrence of the first fixed substring and then
    ''' of the second. Because the second Replace runs on the first one's result, text that only
    ''' matches the second pattern after the first removal is removed as well.
    ''' </summary>
    Public Function FILTER_Part(ByVal OldString As String) As String
        If OldString = "" Then Return ""
        Return OldString.Replace(ManifestDataHolder.GetString2(12688), "").Replace(ManifestDataHolder.GetString2(7054), "")
    End Function

    Private Sub FillExcelSheet()
        ' Clearing this fixed block first means values from an earlier fill inside it do not
        ' survive when this fill writes fewer rows.
        ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(57809), ManifestDataHolder.GetString2(59018)).Value = ""

        ' incr is the sheet row number. Every field of one category row is written at this row,
        ' and incr then advances by a lookup step once per row.
        Dim incr As Int32 = EnumLookup.GetInt(56892)
        Dim wTDType As Int32 = EnumLookup.GetInt(56896)

        If WebCombo1.SelectedIndex = EnumLookup.GetInt(56900) Then
            wTDType = CInt(AppSettings.Current)
        Else
            wTDType = CInt(AppSettings.Original)
        End If

        Dim dt_info As DataRow()
        ' Only category rows whose filtered column matches wTDType are written, so changing
        ' WebCombo1 between fills changes which rows appear.
        dt_info = CategoryDataSet.Tables(EnumLookup.GetInt(56904)).Select(ManifestDataHolder.GetString2(45712) & wTDType)

        For Each dr_cur As DataRow In dt_info
            ' Each address is a fixed column prefix joined with incr. A DBNull in any field read
            ' here makes CStr throw, and because this part is outside any Try, the exception
            ' leaves FillExcelSheet with rows already written left in place.
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & incr).Value = CStr(dr_cur(ManifestDataHolder.GetString2(45816)))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & incr).Value = CStr(dr_cur(ManifestDataHolder.GetString2(45839)))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43513) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(46634))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(3179) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(46671))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43634) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(46756))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43682) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(53707))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44524) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(53732))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44527) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(53974))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(3176) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(53761))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44530) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(53794))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44533) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(53831))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44536) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(46818))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44174) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(46857))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44539) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(46977))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44542) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(47103))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44548) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(47251))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44551) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(53862))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(3173) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(54003))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44227) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(47652))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44554) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(47625))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44260) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(47685))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44278) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(47778))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43833) & incr).Value = SessionState.Clean(CStr(dr_cur(ManifestDataHolder.GetString2(45870))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44557) & incr).Value = SessionState.Clean(CStr(dr_cur(ManifestDataHolder.GetString2(45881))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44560) & incr).Value = SessionState.Clean(CStr(dr_cur(ManifestDataHolder.GetString2(53963))))
            ' Errors while writing the second sheet are swallowed, so that row may be left partly
            ' filled there while the loop carries on with the first sheet.
            Try
                ' Only rows whose field equals this fixed text are copied to Excel_AI. They use
                ' the same column prefixes and row number as the first sheet, but take three
                ' different value fields.
                If CStr(dr_cur(ManifestDataHolder.GetString2(45859))) = ManifestDataHolder.GetString2(44227) Then
                    Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & incr).Value = CStr(dr_cur(ManifestDataHolder.GetString2(45816)))
                    Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & incr).Value = CStr(dr_cur(ManifestDataHolder.GetString2(45839)))
                    Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43513) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(47385))))
                    Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(3179) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(47457))))
                    Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43634) & incr).Value = ParseAssetValue(CStr(dr_cur(ManifestDataHolder.GetString2(47531))))
                    ' This sets the checkbox from a lookup whenever a row matches. The method
                    ' never resets it when no row matches, so an earlier state can remain.
                    AdjustmentCheckBox.Checked = EnumLookup.GetInt(56916) <> 0
                End If
            Catch ex As Exception
            End Try
            ' Runs for every category row, whether or not it was copied to Excel_AI, so the rows
            ' on both sheets stay aligned.
            incr += EnumLookup.GetInt(56920)
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Only when WebCombo1 is at the lookup index does it query the server and base Button2's
    ''' visibility on whether the result has rows. Every other index sets Button2 from a fixed
    ''' lookup without any query.
    ''' </summary>
    Private Sub LoadStatusData()
        If WebCombo1.SelectedIndex = EnumLookup.GetInt(56928) Then
            Try
                ' Reset before anything can fail, so the checks below never read a set left over
                ' from an earlier call.
                _chartData = New DataSet()
                Dim sql_Serve As String
                sql_Serve = ManifestDataHolder.GetString2(57823) & AppPaths2.GetFormType() & _
                            ManifestDataHolder.GetString2(58025) & AppSettings.Current & _
                            ManifestDataHolder.GetString2(58046)
                Dim CStr_Path As String = ""
                ' The same CStr_Path variable is given to InitialiseConn and then to GetDataSet
                ' below. The connection text joins the form type, AppSettings.Current and
                ' AppSettings.CompanyId.
                DataServer.InitialiseConn(CStr_Path, sql_Serve & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetFormType(), EnumLookup.GetInt(56956))

                Try
                    Dim sqlstr As String = ManifestDataHolder.GetString2(45172) & FieldLabel & ManifestDataHolder.GetString2(58051)

                    _chartData = New DataSet()
                    DataServer.GetDataSet(CStr_Path, sqlstr, AppSettings.ConnectionStatus, _chartData, FieldLabel)
                Catch ex As Exception
                    ' A failed read leaves an empty set. With no tables, the count test below
                    ' takes its last branch.
                    _chartData = New DataSet()
                End Try
            Catch ex As Exception
                ' Failures in InitialiseConn or in building the query text also end in an empty
                ' set, so both failure paths lead to the same Button2 outcome.
                _chartData = New DataSet()
            End Try
            ' There are three outcomes: no tables, a first table with no rows above the threshold,
            ' or one with rows. Each sets Button2.Visible from its own lookup, so the branch taken
            ' decides visibility even where two lookups give the same value.
            If _chartData.Tables.Count > EnumLookup.GetInt(56960) Then
                If _chartData.Tables(EnumLookup.GetInt(56964)).Rows.Count > EnumLookup.GetInt(56968) Then
                    Button2.Visible = EnumLookup.GetInt(56972) <> 0
                Else
                    Button2.Visible = EnumLookup.GetInt(56976) <> 0
                End If
            Else
                Button2.Visible = EnumLookup.GetInt(56980) <> 0
            End If
        Else
            Button2.Visible = EnumLookup.GetInt(56984) <> 0
        End If

    End Sub

End Class
