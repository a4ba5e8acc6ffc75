Imports WebControl
Imports App

Partial Public Class Frm_InTangibleAsstets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For each asset key from the second element onward, this reads the key's linked number from
    ''' _assetDataSet. When that number is positive and the server already holds a row for the key
    ''' in the chosen period, the key's stored amounts are copied onto the linked number's row. The
    ''' copy is an update when that row exists for the period and an insert otherwise. Keys whose
    ''' linked number is zero or negative are left alone.
    ''' </summary>
    Private Sub SaveDepreciationRows(ByVal GlobalService As RemoteClass.RemoteServer)
        ' The initial 1 is always replaced below. A SelectedValue of 2 picks AppSettings.Current,
        ' and any other value picks AppSettings.Original.
        Dim periodNo As Integer = 1
        If WebCombo1.SelectedValue = 2 Then
            periodNo = CInt(AppSettings.Current)
        Else
            periodNo = CInt(AppSettings.Original)
        End If
        Dim index As Integer
        Dim analysisNo As Double
        Dim firstField As String
        Dim secondField As String
        Dim sqlText As String = ""
        Dim resultData As DataSet = New DataSet
        Try
            Dim queryText As String
            ' The loop starts at 1, so the first element of _assetKeys is never processed. A
            ' collection with zero or one elements runs no iterations at all.
            For index = 1 To _assetKeys.Count - 1
                ' The server rows are fetched again for every key, so each key's checks see any
                ' row written for an earlier key in this same pass.
                queryText = ManifestDataHolder.GetString2(55143) & _reportTitle & ManifestDataHolder.GetString2(4552)
                resultData = New DataSet
                GlobalService.GetDataSet(AppSettings.Connection, queryText, AppSettings.ConnectionStatus, resultData, _reportTitle)
                ' Indexing (0) on an empty Select result throws, as does a non-numeric value in
                ' CDbl. Either error escapes to the outer Catch, which ends the loop for all
                ' remaining keys.
                analysisNo = CDbl(SessionState.Clean(_assetDataSet.Tables(0).Select(ManifestDataHolder.GetString2(55172) & _assetKeys(index))(0)(ManifestDataHolder.GetString2(55183))))
                ' A zero or negative value means the key has no target row, so nothing is written
                ' for it.
                If analysisNo > 0 Then
                    ' Columns 3 and 4 are read by position from the target's own row. They are
                    ' used only when a new row has to be inserted.
                    firstField = CStr(_assetDataSet.Tables(0).Select(ManifestDataHolder.GetString2(55172) & analysisNo)(0)(3))
                    secondField = CStr(_assetDataSet.Tables(0).Select(ManifestDataHolder.GetString2(55172) & analysisNo)(0)(4))
                    '若已有資料則帶入資料庫中該筆的資料
                    If resultData.Tables(0).Select(ManifestDataHolder.GetString2(55200) & _assetKeys(index) & ManifestDataHolder.GetString2(55229) & periodNo).Length > 0 Then

                        ' This inner Try confines a failed build or write to the current key, and
                        ' the loop goes on with the next one.
                        Try
                            ' existingRow holds the key's saved values for this period. Every
                            ' amount written below comes from this row.
                            Dim existingRow As DataRow = resultData.Tables(0).Select(ManifestDataHolder.GetString2(55200) & _assetKeys(index) & ManifestDataHolder.GetString2(55229) & periodNo)(0)
                            ' For example, if key 12 links to 30 and row 30 already exists for the
                            ' period, row 30 is updated with key 12's amounts. If it does not
                            ' exist, row 30 is inserted.
                            If resultData.Tables(0).Select(ManifestDataHolder.GetString2(55200) & analysisNo & ManifestDataHolder.GetString2(55229) & periodNo).Length > 0 Then
                                ' Each amount goes through CStr and then CDbl, so a DBNull or
                                ' non-numeric cell throws into the inner Catch. The numbers are
                                ' written in the current culture's format. The target is picked by
                                ' analysisNo and periodNo, which are appended last.
                                sqlText = ManifestDataHolder.GetString2(55258) & _reportTitle & ManifestDataHolder.GetString2(55273) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(46634)))) & ManifestDataHolder.GetString2(55360) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(46671)))) & ManifestDataHolder.GetString2(55405) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(46756)))) & ManifestDataHolder.GetString2(55452) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(46818)))) & ManifestDataHolder.GetString2(55535) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(46857)))) & ManifestDataHolder.GetString2(55604) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(46977)))) & ManifestDataHolder.GetString2(55681) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(47103)))) & ManifestDataHolder.GetString2(55730) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(47251)))) & ManifestDataHolder.GetString2(55773) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(47625)))) & ManifestDataHolder.GetString2(55834) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(47652)))) & ManifestDataHolder.GetString2(55905) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(47685)))) & ManifestDataHolder.GetString2(55998) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(47778)))) & ManifestDataHolder.GetString2(56091) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(53707)))) & ManifestDataHolder.GetString2(56148) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(53761)))) & ManifestDataHolder.GetString2(56219) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(53794)))) & ManifestDataHolder.GetString2(56298) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(53831)))) & ManifestDataHolder.GetString2(56365) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(53862)))) & ManifestDataHolder.GetString2(56408) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(53732)))) & ManifestDataHolder.GetString2(56471) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(47385)))) & ManifestDataHolder.GetString2(56500) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(47457)))) & ManifestDataHolder.GetString2(56529) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(47531)))) & ManifestDataHolder.GetString2(56558) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(53974)))) & ManifestDataHolder.GetString2(56623) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(54003)))) & ManifestDataHolder.GetString2(56688) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(54032)))) & ManifestDataHolder.GetString2(56761) _
                                    & analysisNo & ManifestDataHolder.GetString2(56806) _
                                    & periodNo.ToString
                            Else
                                ' The insert puts analysisNo, secondField and firstField first,
                                ' then the amounts, with periodNo placed after the twelfth amount.
                                ' The amounts follow a different order than in the update above,
                                ' so a new column must be added in the matching place of both
                                ' statements. The last nine values use Val, which gives 0 for text
                                ' without a leading number where CDbl would throw.
                                sqlText = ManifestDataHolder.GetString2(50254) & _reportTitle & ManifestDataHolder.GetString2(56835) _
                                    & analysisNo.ToString & ManifestDataHolder.GetString2(57649) _
                                    & secondField & ManifestDataHolder.GetString2(57649) _
                                    & firstField & ManifestDataHolder.GetString2(57656) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(46634)))) & ManifestDataHolder.GetString2(4555) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(46671)))) & ManifestDataHolder.GetString2(4555) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(46756)))) & ManifestDataHolder.GetString2(4555) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(46818)))) & ManifestDataHolder.GetString2(4555) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(46857)))) & ManifestDataHolder.GetString2(4555) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(46977)))) & ManifestDataHolder.GetString2(4555) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(47103)))) & ManifestDataHolder.GetString2(4555) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(47251)))) & ManifestDataHolder.GetString2(4555) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(47625)))) & ManifestDataHolder.GetString2(4555) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(47652)))) & ManifestDataHolder.GetString2(4555) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(47685)))) & ManifestDataHolder.GetString2(4555) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(47778)))) & ManifestDataHolder.GetString2(4555) _
                                    & periodNo & ManifestDataHolder.GetString2(4555) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(47385)))) & ManifestDataHolder.GetString2(4555) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(47457)))) & ManifestDataHolder.GetString2(4555) _
                                    & CDbl(CStr(existingRow(ManifestDataHolder.GetString2(47531)))) & ManifestDataHolder.GetString2(4555) _
                                    & Val(existingRow(ManifestDataHolder.GetString2(53707))) & ManifestDataHolder.GetString2(4555) _
                                    & Val(existingRow(ManifestDataHolder.GetString2(53761))) & ManifestDataHolder.GetString2(4563) _
                                    & Val(existingRow(ManifestDataHolder.GetString2(53794))) & ManifestDataHolder.GetString2(4555) _
                                    & Val(existingRow(ManifestDataHolder.GetString2(53831))) & ManifestDataHolder.GetString2(4563) _
                                    & Val(existingRow(ManifestDataHolder.GetString2(53732))) & ManifestDataHolder.GetString2(4555) _
                                    & Val(existingRow(ManifestDataHolder.GetString2(53862))) & ManifestDataHolder.GetString2(4555) _
                                    & Val(existingRow(ManifestDataHolder.GetString2(53974))) & ManifestDataHolder.GetString2(4555) _
                                    & Val(existingRow(ManifestDataHolder.GetString2(54003))) & ManifestDataHolder.GetString2(4555) _
                                    & Val(existingRow(ManifestDataHolder.GetString2(54032))) & ManifestDataHolder.GetString2(43345)
                            End If
                            ' Success needs exactly one affected row and an empty
                            ' ConnectionStatus. Because And evaluates both sides, the status is
                            ' checked even when the count is wrong. Any other outcome shows the
                            ' status text, which may be empty.
                            If GlobalService.ExecuteNonQueryNew(AppSettings.Connection, sqlText, AppSettings.ConnectionStatus, Nothing) = 1 And Trim(AppSettings.ConnectionStatus) = "" Then
                            Else
                                Dim answer As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                            End If
                        Catch ex As Exception
                            ' Only the current key's write is abandoned here. Rows already written
                            ' for earlier keys stay on the server.
                            MessageBox.Show(ex.Message)
                        End Try

                    End If

                End If

                queryText = ManifestDataHolder.GetString2(57681) & _reportTitle & ManifestDataHolder.GetString2(57732) & periodNo
                resultData = New DataSet
                GlobalService.GetDataSet(AppSettings.Connection, queryText, AppSettings.ConnectionStatus, resultData, _reportTitle)
            Next
        Catch ex As Exception
            ' Reached when a lookup or fetch outside the inner Try fails. It stops the whole pass,
            ' and earlier writes are not undone.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' An empty input returns an empty string. Because Nothing = "" is True in Visual Basic,
    ''' Nothing also returns an empty string. Any other input has every occurrence of both removal
    ''' strings deleted, the first before the second.
    ''' </summary>
    Function FILTER_Part(ByVal OldString As String) As String
        If OldString = "" Then
            Return ""
        Else
            Return Replace(Replace(OldString, ManifestDataHolder.GetString2(12688), ""), ManifestDataHolder.GetString2(7054), "")
        End If
    End Function

    ''' <summary>
    ''' Fills ExcelObj with one sheet row for each depreciation row of the chosen period, starting
    ''' at sheet row 3. Matching rows are also copied to Excel_AI. UnderlineMismatchedCells runs
    ''' once, after the fill.
    ''' </summary>
    Private Sub WriteExcelRows()
        ' The range is emptied before the fill, so values from an earlier, longer fill do not
        ' remain anywhere inside it.
        ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(57809), ManifestDataHolder.GetString2(57814)).Value = ""
        ' Sheet rows start at 3, so the third matching data row lands on row 5.
        Dim rowNo As Integer = 3
        ' This 4 is always replaced by the period choice below, which uses the same rule as in
        ' SaveDepreciationRows.
        Dim periodNo As Integer = 4

        If WebCombo1.SelectedValue = 2 Then
            periodNo = CInt(AppSettings.Current)
        Else
            periodNo = CInt(AppSettings.Original)
        End If

        ' Rows are written in the order Select returns them. A period with no rows writes nothing,
        ' but the underline step still runs.
        For Each assetRow As DataRow In _depreciationTable.Tables(0).Select(ManifestDataHolder.GetString2(45712) & periodNo)
            ' The two identifying columns are written as plain text. The amount columns below pass
            ' through ParseCellAmount.
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & rowNo).Value = CStr(assetRow(ManifestDataHolder.GetString2(45816)))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & rowNo).Value = CStr(assetRow(ManifestDataHolder.GetString2(45839)))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43513) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(46634))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(3179) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(54032))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43634) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(46671))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43682) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(46756))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44524) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(53707))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44527) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(53732))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(3176) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(53974))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44530) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(53761))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44533) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(53794))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44536) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(53831))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44174) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(46818))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44539) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(46857))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44542) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(46977))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44545) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(47103))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44548) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(47251))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44551) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(53862))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(3173) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(54003))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44227) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(47652))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44554) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(47625))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44260) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(47685))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44278) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(47778))))
            ' The last three columns are text that goes through SessionState.Clean, not
            ' ParseCellAmount.
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44557) & rowNo).Value = SessionState.Clean(CStr(assetRow(ManifestDataHolder.GetString2(45870))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44560) & rowNo).Value = SessionState.Clean(CStr(assetRow(ManifestDataHolder.GetString2(45881))))
            ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44795) & rowNo.ToString).Value = SessionState.Clean(CStr(assetRow(ManifestDataHolder.GetString2(53963))))

            ' Errors in the Excel_AI copy are silently ignored, so a failure there neither stops
            ' the main sheet nor skips the row increment.
            Try
                ' Only rows whose value equals this string are copied. They go to the same row
                ' number as on ExcelObj, so Excel_AI can have gaps between rows.
                If CStr(assetRow(ManifestDataHolder.GetString2(45859))) = ManifestDataHolder.GetString2(44227) Then
                    Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & rowNo).Value = CStr(assetRow(ManifestDataHolder.GetString2(45816)))
                    Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & rowNo).Value = CStr(assetRow(ManifestDataHolder.GetString2(45839)))
                    Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43513) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(47385))))
                    Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(3179) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(47457))))
                    Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43634) & rowNo).Value = ParseCellAmount(CStr(assetRow(ManifestDataHolder.GetString2(47531))))
                    ' The box is ticked as soon as any row matches, and nothing here ever clears
                    ' it.
                    IncludeAdjustmentsCheck.Checked = True
                End If
            Catch ex As Exception
            End Try

            ' The row counter advances for every data row, whether or not it was copied to
            ' Excel_AI.
            rowNo += 1
        Next

        ' This runs after every row is written, so it works on the completed sheet.
        UnderlineMismatchedCells()
    End Sub
End Class
