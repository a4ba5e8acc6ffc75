' Moves figures between the database and two spreadsheet controls for the year chosen in
' WebCombo1, where index 0 picks AppSettings.Current and any other index picks
' AppSettings.Original. LoadDataSets opens the main connection and fills _activeDataSet with the
' sheet's SLNO '10000000' rows, and FillSpreadsheet writes those rows to ExcelObj and, for rows
' marked 'S', to Excel_AI. SaveAssetRows walks _assetList, copies each item's stored figures onto
' the row named by its Max_Level in _reportData, and then marks Main_DETAIL as saved.
' UpdateButtonState shows Button2 only when the per-year local database already holds a matching
' row. Every query uses _assetKey as the sheet name, with single quotes doubled.
Imports App

Partial Public Class FrmfixedassetsExcel3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For each SLNO in _assetList, the item's FLAG 'N' row for year CV is copied onto a target row
    ''' whose SLNO is the item's Max_Level in _reportData. The target row is updated if it exists;
    ''' otherwise it is inserted, taking AC and BC from _reportData. Every read and write goes
    ''' through s on AppSettings.Connection.
    ''' </summary>
    Private Sub SaveAssetRows(ByVal s As RemoteClass.RemoteServer)
        Dim CV As Integer = 0
        If WebCombo1.SelectedIndex = 0 Then
            CV = Convert.ToInt16(AppSettings.Current)
        Else
            CV = Convert.ToInt16(AppSettings.Original)
        End If

        Dim strSQL As String
        Dim i As Integer
        Dim v_str As String = ""
        Dim pr_rs As DataSet = New DataSet
        Dim saveFailed As Boolean = False
        Try
            For i = 0 To _assetList.Count - 1
                ' pr_rs is reloaded on every pass. A row inserted for an earlier item is therefore
                ' seen by a later item with the same Max_Level, and that later write becomes an
                ' update.
                strSQL = "select * from MAIN_TABLE where Sheet_Name='" & Replace(_assetKey, "'", "''") & "'"
                pr_rs = New DataSet
                s.GetDataSet(AppSettings.Connection, strSQL, AppSettings.ConnectionStatus, pr_rs, _assetKey)
                ' If _reportData has no row for this SLNO, the (0) index throws outside the inner
                ' Try. The outer Catch then ends the whole loop, and the saved flag is not
                ' written.
                Dim CMAX As Double = CDbl(SessionState.Clean(_reportData.Tables(0).Select("SLNO=" & _assetList(i))(0)("Max_Level")))
                Dim BC As String
                Dim AC As String
                ' Only targets above 16 are written. For example, a Max_Level of 20 writes to SLNO
                ' 20, while 12 skips the item with no message. Columns 2 and 3 of the target's own
                ' _reportData row supply BC and AC.
                If CMAX > 16 Then
                    BC = CStr(_reportData.Tables(0).Select("SLNO=" & CMAX)(0)(2))
                    AC = CStr(_reportData.Tables(0).Select("SLNO=" & CMAX)(0)(3))
                    ' Items with no FLAG 'N' source row for year CV are skipped.
                    If pr_rs.Tables(0).Select("SLNO='" & _assetList(i) & "' and FLAG='N' and Year=" & CV).Length > 0 Then

                        Try
                            Dim dr As System.Data.DataRow = pr_rs.Tables(0).Select("SLNO='" & _assetList(i) & "' and FLAG='N' and Year=" & CV)(0)
                            If pr_rs.Tables(0).Select("SLNO='" & CMAX & "' and FLAG='N' and Year=" & CV).Length > 0 Then
                                ' The positional reads assume ColumnNN sits at index NN+4 in
                                ' pr_rs, so Column11 is read from dr(15); the other columns are
                                ' read by name. The WHERE clause matches sheet, SLNO and year but
                                ' not FLAG. A blank or DBNull value makes CDbl or CStr throw,
                                ' which lands in the Catch below.
                                Dim F() As String = {"Update MAIN_TABLE set Sheet_Name='", Replace(_assetKey, "'", "''") _
                            , "', Column01=", CDbl(CStr(dr(5))) _
                            , ", Column02=", CDbl(CStr(dr(6))) _
                            , ", Column03=", CDbl(CStr(dr(7))) _
                            , ", Column04=", CDbl(CStr(dr(8))) _
                            , ", Column05=", CDbl(CStr(dr(9))) _
                            , ", Column11=", CDbl(CStr(dr(15))) _
                            , ", Column12=", CDbl(CStr(dr(16))) _
                            , ", Column13=", CDbl(CStr(dr(17))) _
                            , ", Column14=", CDbl(CStr(dr(18))) _
                            , ", Column15=", CDbl(CStr(dr(19))) _
                            , ", Column17=", CDbl(CStr(dr(21))) _
                            , ", Column18=", CDbl(CStr(dr(22))) _
                            , ", Column06=", CDbl(CStr(dr("Column06"))) _
                            , ", Column08=", CDbl(CStr(dr("Column08"))) _
                            , ", Column09=", CDbl(CStr(dr("Column09"))) _
                            , ", Column10=", CDbl(CStr(dr("Column10"))) _
                            , ", Column16=", CDbl(CStr(dr("Column16"))) _
                            , ", Column07=", CDbl(CStr(dr("Column07"))) _
                            , ", Column24=", CDbl(CStr(dr("Column24"))) _
                            , ", Column25=", CDbl(CStr(dr("Column25"))) _
                            , ", Column26=", CDbl(CStr(dr("Column26"))) _
                            , " where Sheet_Name='", Replace(_assetKey, "'", "''"), "' and SLNO='", CMAX _
                            , "' and Year=", CV.ToString()}
                                v_str = String.Concat(F)
                            Else
                                ' The new row takes FLAG 'N', SLNO CMAX and year CV, plus the same
                                ' column values the update path copies.
                                Dim F() As String = {"Insert Into MAIN_TABLE (Sheet_Name, FLAG, SLNO, AC, BC, " _
                            & "Column01, Column02, Column03, Column04, Column05, " _
                            & "Column11, Column12, Column13, Column14, Column15, Column17, Column18, Year, " _
                            & "Column24, Column25, Column26, Column06, Column08, Column09, Column10, Column07, Column16) values('" _
            , Replace(_assetKey, "'", "''") _
            , "','N','", CMAX.ToString() _
            , "','", Replace(AC, "'", "''") _
            , "','", Replace(BC, "'", "''") _
            , "',", CDbl(CStr(dr(5))) _
            , ",", CDbl(CStr(dr(6))) _
            , ",", CDbl(CStr(dr(7))) _
            , ",", CDbl(CStr(dr(8))) _
            , ",", CDbl(CStr(dr(9))) _
            , ",", CDbl(CStr(dr(15))) _
            , ",", CDbl(CStr(dr(16))) _
            , ",", CDbl(CStr(dr(17))) _
            , ",", CDbl(CStr(dr(18))) _
            , ",", CDbl(CStr(dr(19))) _
            , ",", CDbl(CStr(dr(21))) _
            , ",", CDbl(CStr(dr(22))) _
            , ",", CV _
            , ",", CDbl(CStr(dr("Column24"))) _
            , ",", CDbl(CStr(dr("Column25"))) _
            , ",", CDbl(CStr(dr("Column26"))) _
            , ",", CDbl(dr("Column06")) _
            , ",", CDbl(dr("Column08")) _
            , ", ", CDbl(dr("Column09")) _
            , ",", CDbl(dr("Column10")) _
            , ", ", CDbl(dr("Column07")) _
            , ",", CDbl(dr("Column16")) _
            , ")"}
                                v_str = String.Concat(F)

                            End If

                            ' A message box appears unless the call returns 0 and ConnectionStatus
                            ' is blank. In either case the loop continues and saveFailed stays
                            ' unchanged.
                            If Not CBool(s.ExecuteNonQueryNew(AppSettings.Connection, v_str, AppSettings.ConnectionStatus, Nothing) = 0 And Trim(AppSettings.ConnectionStatus) = "") Then
                                Dim Result As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
                            End If
                        Catch ex As Exception
                            ' A thrown conversion or query error marks the run as failed, but the
                            ' loop still moves on to the next item.
                            saveFailed = True
                            MessageBox.Show(ex.Message)
                        End Try
                    End If

                End If
            Next
            ' The saved flag is set once every item has been through, unless a write has failed;
            ' items with nothing to write still count.
            If Not saveFailed And _assetList.Count > 0 Then
                ' The update is sent through GetDataSet into a fresh dataset, and nothing reads
                ' the result.
                strSQL = "update Main_DETAIL set [Error_Flag]='Data saved successfully' where Sheet_Name='" & Replace(_assetKey, "'", "''") & "' and [Year]=" & CV
                pr_rs = New DataSet
                s.GetDataSet(AppSettings.Connection, strSQL, AppSettings.ConnectionStatus, pr_rs, _assetKey)
            End If
        Catch ex As Exception
            ' Errors raised outside the inner Try, such as the Max_Level lookup or the pr_rs
            ' reload, end the loop here.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Removes every "-" and ")" character, so "(12-3)" gives "(123". Because Nothing compares
    ''' equal to "" in VB, a Nothing argument also returns "".
    ''' </summary>
    Public Function FILTER_Part(ByVal OldString As String) As String
        Dim StrMsg As String
        If OldString = "" Then
            StrMsg = ""
        Else
            StrMsg = Replace(Replace(OldString, "-", ""), ")", "")
        End If
        Return StrMsg
    End Function

    ''' <summary>
    ''' Writes each _activeDataSet row for year CV into ExcelObj, one sheet row per data row,
    ''' mapping Column01 to Column23 onto columns A to W.
    ''' </summary>
    Private Sub FillSpreadsheet()
        ' Only column A of rows 1 to 200 is blanked first. Columns B to W keep earlier values
        ' unless a new row overwrites them.
        ExcelObj.ActiveSheet.Range("A1", "A200").Value = ""
        Dim q As Integer
        q = 2
        Dim CV As Integer = 0
        If WebCombo1.SelectedIndex = 0 Then
            CV = Convert.ToInt16(AppSettings.Current)
        Else
            CV = Convert.ToInt16(AppSettings.Original)
        End If
        ' Rows start at 2, so the third matching data row lands on sheet row 4.
        For Each dr1 As DataRow In _activeDataSet.Tables(0).Select("Year=" & CV)
            ExcelObj.ActiveSheet.Range("A" & q).Value = CStr(dr1("Column01"))
            ExcelObj.ActiveSheet.Range("B" & q).Value = CStr(dr1("Column02"))
            ExcelObj.ActiveSheet.Range("C" & q).Value = ParseCellValue(CStr(dr1("Column03")))
            ExcelObj.ActiveSheet.Range("D" & q).Value = ParseCellValue(CStr(dr1("Column04")))
            ExcelObj.ActiveSheet.Range("E" & q).Value = ParseCellValue(CStr(dr1("Column05")))
            ExcelObj.ActiveSheet.Range("F" & q).Value = ParseCellValue(CStr(dr1("Column06")))
            ExcelObj.ActiveSheet.Range("G" & q).Value = ParseCellValue(CStr(dr1("Column07")))
            ExcelObj.ActiveSheet.Range("H" & q).Value = ParseCellValue(CStr(dr1("Column08")))
            ExcelObj.ActiveSheet.Range("I" & q).Value = ParseCellValue(CStr(dr1("Column09")))
            ExcelObj.ActiveSheet.Range("J" & q).Value = ParseCellValue(CStr(dr1("Column10")))
            ExcelObj.ActiveSheet.Range("K" & q).Value = ParseCellValue(CStr(dr1("Column11")))
            ExcelObj.ActiveSheet.Range("L" & q).Value = ParseCellValue(CStr(dr1("Column12")))
            ExcelObj.ActiveSheet.Range("M" & q).Value = ParseCellValue(CStr(dr1("Column13")))
            ExcelObj.ActiveSheet.Range("N" & q).Value = ParseCellValue(CStr(dr1("Column14")))
            ExcelObj.ActiveSheet.Range("O" & q).Value = ParseCellValue(CStr(dr1("Column15")))
            ExcelObj.ActiveSheet.Range("P" & q).Value = ParseCellValue(CStr(dr1("Column16")))
            ExcelObj.ActiveSheet.Range("Q" & q).Value = ParseCellValue(CStr(dr1("Column17")))
            ExcelObj.ActiveSheet.Range("R" & q).Value = ParseCellValue(CStr(dr1("Column18")))
            ExcelObj.ActiveSheet.Range("S" & q).Value = ParseCellValue(CStr(dr1("Column19")))
            ExcelObj.ActiveSheet.Range("T" & q).Value = ParseCellValue(CStr(dr1("Column20")))
            ' Columns 21 to 23 go through SessionState.Clean rather than ParseCellValue.
            ExcelObj.ActiveSheet.Range("U" & q).Value = SessionState.Clean(CStr(dr1("Column21")))
            ExcelObj.ActiveSheet.Range("V" & q).Value = SessionState.Clean(CStr(dr1("Column22")))
            ExcelObj.ActiveSheet.Range("W" & q).Value = SessionState.Clean(CStr(dr1("Column23")))
            ' Excel_AI uses the same row number q, so its rows line up with ExcelObj, and rows not
            ' marked 'S' leave blank rows there. Errors here, such as a missing or DBNull
            ' Column29, are swallowed, and q still advances.
            Try
                If CStr(dr1("Column29")) = "S" Then
                    Excel_AI.ActiveSheet.Range("A" & q).Value = CStr(dr1("Column01"))
                    Excel_AI.ActiveSheet.Range("B" & q).Value = CStr(dr1("Column02"))
                    Excel_AI.ActiveSheet.Range("C" & q).Value = ParseCellValue(CStr(dr1("Column24")))
                    Excel_AI.ActiveSheet.Range("D" & q).Value = ParseCellValue(CStr(dr1("Column25")))
                    Excel_AI.ActiveSheet.Range("E" & q).Value = ParseCellValue(CStr(dr1("Column26")))
                    ' AdditionsCheckBox is only ever set here; this method never clears it.
                    AdditionsCheckBox.Checked = True
                End If

            Catch ex As Exception
            End Try
            q = q + 1
        Next
    End Sub

    ''' <summary>
    ''' Button2 is shown only when year index 0 is selected and the per-year local database returns
    ''' at least one summary row; every other path hides it.
    ''' </summary>
    Private Sub UpdateButtonState()
        If WebCombo1.SelectedIndex = 0 Then
            Try
                _sourceDataSet = New DataSet
                ' Builds a path such as StartupPath\Data\<Current>\<CompanyId>.mdb, which is
                ' separate from the main connection that LoadDataSets uses.
                Dim Constr As String = "Data Source=" & Application.StartupPath & "\Data\" & AppSettings.Current & "\"
                Dim DBSelect As String = ""
                _remoteServer.InitialiseConn(DBSelect, Constr & AppSettings.CompanyId & ".mdb", Application.StartupPath, 0)
                Try
                    ' This is the same query as in LoadDataSets, but run against the per-year
                    ' file.
                    Dim serverCommand As String = "Select * from MAIN_TABLE where Sheet_Name='" & Replace(_assetKey, "'", "''") & "' and FLAG='N' and SLNO='10000000' and (Elm_No >46729 or Elm_No=36019)"
                    _sourceDataSet = New DataSet
                    _remoteServer.GetDataSet(DBSelect, serverCommand, AppSettings.ConnectionStatus, _sourceDataSet, _assetKey)
                Catch ex As Exception
                    ' A failed query leaves an empty dataset with no tables, which hides Button2
                    ' below.
                    _sourceDataSet = New DataSet
                End Try
            Catch ex As Exception
                ' A failure to open the connection is handled the same way: an empty dataset, so
                ' Button2 is hidden.
                _sourceDataSet = New DataSet
            End Try
            If _sourceDataSet.Tables.Count > 0 Then
                If _sourceDataSet.Tables(0).Rows.Count > 0 Then
                    Button2.Visible = True
                Else
                    Button2.Visible = False
                End If
            Else
                Button2.Visible = False
            End If
        Else
            Button2.Visible = False
        End If
    End Sub

    Private Sub LoadDataSets()

        ' This runs before _remoteServer is replaced on the next line, so it uses whatever
        ' instance the field already holds. If that is Nothing, the call throws inside
        ' UpdateButtonState's Try and Button2 is hidden.
        UpdateButtonState()
        _remoteServer = New RemoteClass.RemoteServer
        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ".mdb", Application.StartupPath, 1)
        Try
            _activeDataSet = New DataSet
            ' Any error is swallowed and leaves _activeDataSet with no tables; FillSpreadsheet
            ' reads Tables(0) of this dataset.
            Dim pr_strsql As String = "Select * from MAIN_TABLE where Sheet_Name='" & Replace(_assetKey, "'", "''") & "' and FLAG='N' and SLNO='10000000' and (Elm_No >46729 or Elm_No=36019)"
            _remoteServer.GetDataSet(AppSettings.Connection, pr_strsql, AppSettings.ConnectionStatus, _activeDataSet, _assetKey)

        Catch ex As Exception
        End Try
    End Sub

End Class
