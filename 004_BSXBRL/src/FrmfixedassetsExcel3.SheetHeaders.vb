' Fills and formats two spreadsheet controls for a fixed-asset report, then, on a click of
' btn_save, reads rows 20 to 27 of the ExcelObj sheet into one positional list per row and sends
' each list to the remote server. WriteSheetHeaders writes per-row text into columns L, R, T and U
' and labels AxSpreadsheet1; FormatSheets sets fonts, column widths, view options and colors on
' both sheets. The click handler resets totals, prepares the sheets, shows a wait form and must
' get True from ApplyFixedAssetFormatting before any row is read. It then sends the rows, runs the
' export and reference reloads chosen by AppSettings.DefaultDateFormat, and closes the wait form.
' The methods share ExcelObj, Excel_AI, AxSpreadsheet1, _remoteServer and AppSettings.
Imports RemoteClass
Imports OWC11
Imports App

Partial Public Class FrmfixedassetsExcel3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds each cell's text by joining looked-up fragments with the row number between them, so
    ''' the number of the row being written appears several times inside its own cells. Any
    ''' exception is swallowed, so a failure partway leaves earlier rows written and later cells
    ''' untouched, with no message.
    ''' </summary>
    Private Sub WriteSheetHeaders(Optional loop2 As Integer = 1)
        Try
            ' Covers rows 105 to 140 inclusive, 36 rows, and always writes the same four columns
            ' in each.
            For row As Integer = 105 To 140
                Dim lCell As Range = ExcelObj.ActiveSheet.Range("l" & row)
                ' The L cell takes eight fragments, each followed by the row number; for row 110,
                ' the text 110 is spliced in eight times.
                lCell.Value = ManifestDataHolder.GetString2(44177) & row & ManifestDataHolder.GetString2(44182) & row & ManifestDataHolder.GetString2(43792) & row & ManifestDataHolder.GetString2(62174) & row & ManifestDataHolder.GetString2(62179) & row & ManifestDataHolder.GetString2(62184) & row & ManifestDataHolder.GetString2(62189) & row & ManifestDataHolder.GetString2(44212) & row
                Dim rCell As Range = ExcelObj.ActiveSheet.Range("r" & row)
                rCell.Value = ManifestDataHolder.GetString2(62194) & row & ManifestDataHolder.GetString2(62199) & row & ManifestDataHolder.GetString2(62204) & row & ManifestDataHolder.GetString2(62214) & row & ManifestDataHolder.GetString2(44245) & row
                Dim tCell As Range = ExcelObj.ActiveSheet.Range("t" & row)
                tCell.Value = ManifestDataHolder.GetString2(62219) & row & ManifestDataHolder.GetString2(44250) & row & ManifestDataHolder.GetString2(44255) & row
                Dim uCell As Range = ExcelObj.ActiveSheet.Range("u" & row)
                uCell.Value = ManifestDataHolder.GetString2(44177) & row & ManifestDataHolder.GetString2(62224) & row & ManifestDataHolder.GetString2(62209) & row
            Next

            ' These instruction labels go on AxSpreadsheet1, not on ExcelObj, and mark which of
            ' its columns hold names and which hold values.
            Dim adzh As Range = AxSpreadsheet1.ActiveSheet.Range("A9")
            adzh.Value = "A列に項目名"

            Dim adzr As Range = AxSpreadsheet1.ActiveSheet.Range("C10")
            adzr.Value = "C列に値がはいります。"

            Dim adzx As Range = AxSpreadsheet1.ActiveSheet.Range("D10")
            adzx.Value = "D列に値がはいります。"

            Dim aei As Range = AxSpreadsheet1.ActiveSheet.Range("F10")
            aei.Value = "F列に値がはいります。"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The outer Try swallows every error, so a failure at any step silently skips all formatting
    ''' after it.
    ''' </summary>
    Private Sub FormatSheets()
        Try
            Dim col As Integer
            Try
                ' The inner Try lets column widths and later steps run even when setting font size
                ' or color fails. Each sheet gets its own size constant, but both sheets get the
                ' same color string.
                RangeFontSizeSetter.Invoke(SheetCellsGetter.Invoke(ExcelObj.ActiveSheet).Font, ManifestKeyHolder.GetConstant(63580))
                FontColorSetter.Invoke(SheetCellsGetter.Invoke(ExcelObj.ActiveSheet).Font, ManifestDataHolder.GetString2(69202))
                RangeFontSizeSetter.Invoke(SheetCellsGetter.Invoke(AxSpreadsheet1.ActiveSheet).Font, ManifestKeyHolder.GetConstant(63588))
                FontColorSetter.Invoke(SheetCellsGetter.Invoke(AxSpreadsheet1.ActiveSheet).Font, ManifestDataHolder.GetString2(69202))
            Catch ex As Exception
            End Try

            Dim firstColumn As Object = WorksheetRangeReader.Invoke(ExcelObj.ActiveSheet).Item(ManifestKeyHolder.GetInt(63596))
            ' The property is set by late binding with CallByName. Multiplying by _scaleFactor
            ' keeps column widths in step with the form's scale, so a factor of 2 doubles the
            ' looked-up width.
            CallByName(firstColumn, ManifestDataHolder.GetString2(43724), CallType.Let, ManifestKeyHolder.GetConstant(63608) * _scaleFactor)
            Dim secondColumn As Object = WorksheetRangeReader.Invoke(ExcelObj.ActiveSheet).Item(ManifestKeyHolder.GetInt(63624))
            CallByName(secondColumn, ManifestDataHolder.GetString2(43724), CallType.Let, ManifestKeyHolder.GetConstant(63636) * _scaleFactor)

            ' Loop start, end and step all come from ManifestKeyHolder, and each column the loop
            ' reaches gets the same scaled width.
            For col = ManifestKeyHolder.GetInt(63652) To ManifestKeyHolder.GetInt(63684) Step ManifestKeyHolder.GetInt(63680)
                Dim column As Object = WorksheetRangeReader.Invoke(ExcelObj.ActiveSheet).Item(col)
                CallByName(column, ManifestDataHolder.GetString2(43724), CallType.Let, ManifestKeyHolder.GetConstant(63664) * _scaleFactor)
            Next

            ' Same pattern as the loop above, applied to AxSpreadsheet1 with its own bounds and
            ' width constant.
            For col = ManifestKeyHolder.GetInt(63688) To ManifestKeyHolder.GetInt(63720) Step ManifestKeyHolder.GetInt(63716)
                Dim column As Object = WorksheetRangeReader.Invoke(AxSpreadsheet1.ActiveSheet).Item(col)
                CallByName(column, ManifestDataHolder.GetString2(43724), CallType.Let, ManifestKeyHolder.GetConstant(63700) * _scaleFactor)
            Next

            ' Selects a range first, then sets three boolean view options; each option is True
            ' exactly when its looked-up integer is nonzero.
            ComRangeSelector.Invoke(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43747)))
            GridlinesToggle.Invoke(ComObjectAccess.Invoke(ExcelObj.ActiveSheet), ManifestKeyHolder.GetInt(63724) <> 0)
            HeadersToggle.Invoke(ComObjectAccess.Invoke(ExcelObj.ActiveSheet), ManifestKeyHolder.GetInt(63728) <> 0)
            FreezePaneToggle.Invoke(ComObjectAccess.Invoke(ExcelObj.ActiveSheet), ManifestKeyHolder.GetInt(63732) <> 0)

            ' Here col serves as a row number: for each row in the looked-up range, the same color
            ' string is applied to the fonts of eight columns.
            For col = ManifestKeyHolder.GetInt(63736) To ManifestKeyHolder.GetInt(63744) Step ManifestKeyHolder.GetInt(63740)
                Dim lFont As OWC11.Font = ExcelObj.ActiveSheet.Range("l" & col).Font
                ' fontColor is reassigned to the same looked-up string before every FontApplier
                ' call, so every column in the row ends up with one color.
                Dim fontColor As Object = ManifestDataHolder.GetString2(43797)
                FontApplier.Invoke(lFont, fontColor)
                Dim rFont As OWC11.Font = ExcelObj.ActiveSheet.Range("r" & col).Font
                fontColor = ManifestDataHolder.GetString2(43797)
                FontApplier.Invoke(rFont, fontColor)
                Dim sFont As OWC11.Font = ExcelObj.ActiveSheet.Range("S" & col).Font
                fontColor = ManifestDataHolder.GetString2(43797)
                FontApplier.Invoke(sFont, fontColor)
                Dim tFont As OWC11.Font = ExcelObj.ActiveSheet.Range("t" & col).Font
                fontColor = ManifestDataHolder.GetString2(43797)
                FontApplier.Invoke(tFont, fontColor)
                Dim uFont As OWC11.Font = ExcelObj.ActiveSheet.Range("u" & col).Font
                fontColor = ManifestDataHolder.GetString2(43797)
                FontApplier.Invoke(uFont, fontColor)
                ' The column letter comes from the lookup. The same two lookups name the columns
                ' read into the row list in the click handler.
                Dim sixthFont As OWC11.Font = ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44260) & col).Font
                fontColor = ManifestDataHolder.GetString2(43797)
                FontApplier.Invoke(sixthFont, fontColor)
                Dim seventhFont As OWC11.Font = ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44278) & col).Font
                fontColor = ManifestDataHolder.GetString2(43797)
                FontApplier.Invoke(seventhFont, fontColor)
                Dim adFont As OWC11.Font = ExcelObj.ActiveSheet.Range("AD" & col).Font
                fontColor = ManifestDataHolder.GetString2(43797)
                FontApplier.Invoke(adFont, fontColor)
            Next

            ' For each of four columns on AxSpreadsheet1, a sub-object is fetched by a late-bound
            ' property name. One property on it is then set to the same color string used for the
            ' fonts above.
            Dim firstTarget As Object = CallByName(WorksheetRangeReader.Invoke(AxSpreadsheet1.ActiveSheet).Item(ManifestKeyHolder.GetInt(63748)), ManifestDataHolder.GetString2(69239), CallType.Get)
            CallByName(firstTarget, ManifestDataHolder.GetString2(69248), CallType.Let, ManifestDataHolder.GetString2(43797))
            Dim secondTarget As Object = CallByName(WorksheetRangeReader.Invoke(AxSpreadsheet1.ActiveSheet).Item(ManifestKeyHolder.GetInt(63772)), ManifestDataHolder.GetString2(69239), CallType.Get)
            CallByName(secondTarget, ManifestDataHolder.GetString2(69248), CallType.Let, ManifestDataHolder.GetString2(43797))
            Dim thirdTarget As Object = CallByName(WorksheetRangeReader.Invoke(AxSpreadsheet1.ActiveSheet).Item(ManifestKeyHolder.GetInt(63796)), ManifestDataHolder.GetString2(69239), CallType.Get)
            CallByName(thirdTarget, ManifestDataHolder.GetString2(69248), CallType.Let, ManifestDataHolder.GetString2(43797))
            Dim fourthTarget As Object = CallByName(WorksheetRangeReader.Invoke(AxSpreadsheet1.ActiveSheet).Item(ManifestKeyHolder.GetInt(63820)), ManifestDataHolder.GetString2(69239), CallType.Get)
            CallByName(fourthTarget, ManifestDataHolder.GetString2(69248), CallType.Let, ManifestDataHolder.GetString2(43797))

            ' Moves the AxSpreadsheet1 control on the form to a looked-up position; this runs only
            ' if every earlier step in the method succeeded.
            AxSpreadsheet1.Location = New Point(ManifestKeyHolder.GetInt(63844), ManifestKeyHolder.GetInt(63848))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a click of btn_save. Errors are caught only from the Try onward; there, the wait
    ''' form is closed and the message is shown. A failure in the setup steps before it leaves the
    ''' handler without those steps.
    ''' </summary>
    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles btn_save.Click
        ' Totals and page index are reset on every click, so repeated saves do not carry values
        ' over from a previous run.
        _leftMargin = ManifestKeyHolder.GetConstant(63852)
        _depreciationTotal = ManifestKeyHolder.GetConstant(63860)
        _netTotal = ManifestKeyHolder.GetConstant(63868)
        _pageIndex = ManifestKeyHolder.GetInt(63876)

        WriteSheetHeaders(1)
        RefreshLabelsForIndex(ManifestKeyHolder.GetInt(63884))
        FormatDataRows()
        AppSettings.WaitForm = New frm_wait
        AppSettings.WaitForm.Show()
        ' DoEvents lets the wait form paint before the long work that follows blocks the UI
        ' thread.
        Application.DoEvents()

        ' Each of the three sheets is checked on its own, and SetSheetFlag is called with True
        ' only for a sheet whose flag reads True.
        If (EnabledFlagReader.Invoke(ComObjectAccess.Invoke(ExcelObj.ActiveSheet))) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.Invoke(ExcelObj.ActiveSheet), True)
        End If
        If (EnabledFlagReader.Invoke(ComObjectAccess.Invoke(Excel_AI.ActiveSheet))) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.Invoke(Excel_AI.ActiveSheet), True)
        End If
        If (EnabledFlagReader.Invoke(ComObjectAccess.Invoke(AxSpreadsheet1.ActiveSheet))) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.Invoke(AxSpreadsheet1.ActiveSheet), True)
        End If

        ' A False result closes the wait form and ends the save before any row is read or sent.
        If ApplyFixedAssetFormatting() = False Then
            AppSettings.WaitForm.Close()
            Exit Sub
        End If

        _assetList = New ArrayList
        Dim connectionText = AppSettings.ConnectionString

        Dim p As Object
        ' Runs once per click, before the row loop, so it happens even when no row below is sent.
        p = SaveAssetRecord(_remoteServer)

        Try
            Dim fokufoku As Boolean = True
            Dim gr As Integer = 5
            ' The row loop runs only when E20 is non-empty after cleaning. If E20 is blank, rows
            ' 21 to 27 are skipped even if they hold data.
            If StringConverter2.AsString(SessionState.Clean(ExcelObj.ActiveSheet.Range("E" & 20).Value)) <> "" Then
                For gr = 20 To 27
                    ' Within rows 20 to 27, a row is sent only when its E cell has text; blank
                    ' rows are passed over without a server call.
                    If Len(StringConverter2.AsString(CStr(ExcelObj.ActiveSheet.Range("E" & gr).Value))) > 0 Then
                        ' The list is positional: ExecuteAssetReport gets the values in the order
                        ' they are added. Inserting, removing or reordering any Add shifts every
                        ' later field.
                        Dim arr1 = New ArrayList

                        ' The first field is column E converted to full-width characters and then
                        ' passed through FILTER_Part.
                        Dim Ci1 As Integer = arr1.Add(FILTER_Part(StrConv(CStr(ExcelObj.ActiveSheet.Range("E" & gr).Value), VbStrConv.Wide)))

                        ' Removes the word 合計 from column B, so a cell reading 建物合計 is stored as
                        ' 建物.
                        Dim C2 As Integer = arr1.Add(NormalizeText(Replace(CStr(ExcelObj.ActiveSheet.Range("B" & gr).Value), "合計", "")))

                        ' Columns C through U are added in order, with H skipped. Column E
                        ' therefore appears twice in the list: once filtered at the start and once
                        ' normalized here.
                        Dim C3 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("C" & gr).Value)))
                        Dim C4 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("d" & gr).Value)))
                        Dim C5 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("e" & gr).Value)))
                        Dim c51 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("f" & gr).Value)))
                        Dim C6 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("g" & gr).Value)))
                        Dim C7 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("i" & gr).Value)))
                        Dim C8 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("j" & gr).Value)))
                        Dim C9 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("k" & gr).Value)))
                        Dim C10 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("l" & gr).Value)))

                        Dim C13 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("m" & gr).Value)))
                        Dim C14 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("n" & gr).Value)))
                        Dim C15 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("o" & gr).Value)))
                        Dim C159 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("p" & gr).Value)))
                        Dim C16 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("q" & gr).Value)))
                        Dim c17 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("r" & gr).Value)))

                        Dim C18 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("S" & gr).Value)))
                        Dim C19 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("t" & gr).Value)))
                        Dim C20 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("u" & gr).Value)))

                        Dim arr2 = New ArrayList
                        ' Two entries from LoadDropdownItems are appended. If it returns fewer
                        ' than two, the exception goes to the outer Try, which skips the remaining
                        ' rows and every later step, then closes the wait form and shows the error.
                        arr2 = LoadDropdownItems(CStr(ExcelObj.ActiveSheet.Range("E" & gr).Value))
                        Dim d1 As Integer = arr1.Add(arr2(0))
                        Dim d5 As Integer = arr1.Add(arr2(1))

                        Dim c1801 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44260) & gr).Value)))
                        Dim C1501 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(44278) & gr).Value)))

                        Dim C18011 As Integer

                        ' Every branch adds exactly one entry, which keeps later positions
                        ' aligned. For key JP, column AD is sent only for three account names, and
                        ' for key US only for two. All other names get an empty string, and any
                        ' other key always sends AD.
                        If (TextNormalizer.Normalize(_assetKey) = TextNormalizer.NormalizeKey("JP")) Then
                            If (TextNormalizer.Normalize(StringConverter2.AsString(CStr(ExcelObj.ActiveSheet.Range("E" & gr).Value))) = StringConverter2.AsString(TextNormalizer.NormalizeKey("建設仮勘定"))) Or (StringConverter2.AsString(TextNormalizer.Normalize(CStr(ExcelObj.ActiveSheet.Range("E" & gr).Value))) = TextNormalizer.Normalize(StringConverter2.AsText("減損損失累計額"))) Or (StringConverter2.AsString(TextNormalizer.Normalize(CStr(ExcelObj.ActiveSheet.Range("E" & gr).Value))) = StringConverter2.AsString(TextNormalizer.NormalizeKey("のれん償却累計額"))) Then

                                C18011 = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("AD" & gr).Value)))

                            Else
                                C18011 = arr1.Add("")
                            End If
                        ElseIf (TextNormalizer.Normalize(_assetKey) = TextNormalizer.NormalizeKey("US")) Then
                            If (TextNormalizer.Normalize(StringConverter2.AsString(CStr(ExcelObj.ActiveSheet.Range("E" & gr).Value))) = StringConverter2.AsString(TextNormalizer.NormalizeKey("accumulated impairments"))) Or (TextNormalizer.Normalize(StringConverter2.AsString(CStr(ExcelObj.ActiveSheet.Range("E" & gr).Value))) = StringConverter2.AsString(TextNormalizer.NormalizeKey("construction in progress"))) Then

                                C18011 = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("AD" & gr).Value)))

                            Else
                                C18011 = arr1.Add("")
                            End If

                        Else
                            Dim C180111 As Integer = arr1.Add(NormalizeText(CStr(ExcelObj.ActiveSheet.Range("AD" & gr).Value)))
                        End If

                        ' When the box is checked, three more fields come from columns C, D and E
                        ' of the same row on Excel_AI. The list length therefore depends on the
                        ' checkbox.
                        If AdditionsCheckBox.Checked Then

                            Dim C317 As Integer = arr1.Add(NormalizeText(CStr(Excel_AI.ActiveSheet.Range("C" & gr).Value)))
                            Dim C318 As Integer = arr1.Add(NormalizeText(CStr(Excel_AI.ActiveSheet.Range("d" & gr).Value)))

                            Dim C319 As Integer = arr1.Add(NormalizeText(CStr(Excel_AI.ActiveSheet.Range("e" & gr).Value)))
                        End If

                        Dim intRet As Integer
                        ' One server call is made per non-empty row, after the row's list is
                        ' complete.
                        intRet = ExecuteAssetReport(_remoteServer, arr1)

                        fokufoku = True
                    End If
                Next
            End If

            ' Val reads non-numeric text as 0, so a setting such as "0" or "abc" passes the first
            ' test. fokufoku is True on every path shown, so that test depends only on the Val
            ' check. The ElseIf catches one specific looked-up value.
            If (Val(AppSettings.DefaultDateFormat) < 1) = True And fokufoku Then
                ExportAssetSummary(_remoteServer)
                SaveAssetRows(_remoteServer)
            ElseIf (AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(42025)) Then
                ExportAssetSummary(_remoteServer)
                SaveAssetRows(_remoteServer)
            End If

            ' The same looked-up setting value that triggers the export also reloads the reference
            ' data sets and then calls SaveAssets.
            If (AppSettings.DefaultDateFormat = ManifestDataHolder.GetString2(42025)) Then
                Dim key3 As String

                _dbCommand = New OleDbCommand
                _assetData = New DataSet
                _categoryData = New DataSet
                _additionDataSet = New DataSet
                ' Only account items whose del_flg is '0' are loaded into _assetDataSet.
                key3 = "   SELECT * " & _
                   "  FROM m_accountitemlist " & _
                   " WHERE del_flg = '0' "

                ' Each GetDataSet call passes the subtitle, the query and AppSettings.LastMessage,
                ' and fills the named table in the target data set.
                _remoteServer.GetDataSet(AppSettings.ReportSubtitle, key3, AppSettings.LastMessage, _assetDataSet, "m_accountitemlist")
                key3 = ManifestDataHolder.GetString2(44894)
                _remoteServer.GetDataSet(AppSettings.ReportSubtitle, key3, AppSettings.LastMessage, _assetData, ManifestDataHolder.GetString2(44953))
                key3 = ManifestDataHolder.GetString2(44984)
                _remoteServer.GetDataSet(AppSettings.ReportSubtitle, key3, AppSettings.LastMessage, _categoryData, ManifestDataHolder.GetString2(45037))
                key3 = ManifestDataHolder.GetString2(45062)
                _remoteServer.GetDataSet(AppSettings.ReportSubtitle, key3, AppSettings.LastMessage, _additionDataSet, ManifestDataHolder.GetString2(45131))
                ' Single quotes in _assetKey are doubled so it fits inside a SQL string literal;
                ' a'b becomes a''b. The key is also used unescaped as the table name for
                ' _columnMappings.
                key3 = ManifestDataHolder.GetString2(45172) & Replace(_assetKey, "'", "''")
                _remoteServer.GetDataSet(AppSettings.ReportSubtitle, key3, AppSettings.LastMessage, _columnMappings, _assetKey)

                SaveAssets()
            End If
            ' LoadDataSets runs whatever the setting value is, and before the wait form closes.
            LoadDataSets()
            AppSettings.WaitForm.Close()
            ' The wait form is closed before the message box. ShowHeaders becomes True only when
            ' every step above succeeded.
            Dim yyn As MsgBoxResult = MsgBox("数値を取得します。", MsgBoxStyle.OkOnly)
            AppSettings.ShowHeaders = True

        Catch ex As Exception
            ' The wait form is closed only if one exists, so an error is still reported when the
            ' form was never created.
            If AppSettings.WaitForm IsNot Nothing Then
                AppSettings.WaitForm.Close()
            End If
            MsgBox(ex.Message, MsgBoxStyle.OkOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Selects rows from a looked-up table of _assetDataSet using a filter that wraps itemName in
    ''' two looked-up fragments. It takes one row and column, both looked up, and converts the value
    ''' with CInt. Any failure, such as no matching row, a missing table, or a value CInt cannot
    ''' convert, returns the looked-up fallback instead of throwing.
    ''' </summary>
    Private Function GetAssetField(itemName As String) As Integer
        Dim result As Integer
        Try
            result = CInt(_assetDataSet.Tables(ManifestKeyHolder.GetInt(64028)).Select(ManifestDataHolder.GetString2(45226) & itemName & ManifestDataHolder.GetString2(12688))(ManifestKeyHolder.GetInt(64032))(ManifestDataHolder.GetString2(26016)))
        Catch ex As Exception
            result = ManifestKeyHolder.GetInt(64036)
        End Try
        Return result
    End Function
End Class
