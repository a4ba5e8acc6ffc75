Imports System.Data.OleDb
Imports App

Partial Public Class frm_FillTouple
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reloads the active sheet from the database. It fills _cachedDataSet with a query built from
    ''' the year argument and _scaleFactor. Then, for each row number up to _fillIndex, it writes
    ''' the matching field of the first matching data row into each column. _remoteServer must
    ''' already hold an instance, because it is initialised here but never created. OnFillClick
    ''' creates it before calling in.
    ''' </summary>
    Private Sub LoadFilteredData(ByVal year As Double)
        ' This call sits outside the Try, so a missing _remoteServer raises to the caller instead
        ' of showing a message box.
        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetKey(), EnumLookup.GetInt(280024))

        ' SaveMonetMode stores its code in AppSettings.WindowX. This check restores Chk_monet from
        ' that stored code when the form reloads.
        If AppSettings.WindowX = EnumLookup.GetInt(280028) Then
            Chk_monet.Checked = EnumLookup.GetInt(280032) <> 0
        End If
        ' _cellValues is rebuilt on every load. Keys are row numbers, added at most once per outer
        ' loop pass, so Hashtable.Add cannot meet a duplicate key within one load.
        _cellValues = New Hashtable
        Try

            ' The sheet flag is changed only when the active sheet's name is reported by
            ' EnabledFlagReader. The writes below then go to that sheet.
            If (EnabledFlagReader.IsProtected(ExcelObj.ActiveSheet.Name)) Then
                SheetProtectionToggler.SetSheetFlag(ExcelObj.ActiveSheet.Name, EnumLookup.GetInt(280036) <> 0)
            End If

            ' _adjustedValue is set by OnFillClick from QueryResultValue just before this method
            ' runs. When it equals this constant, the sheet is cleared and no query is sent.
            If (_adjustedValue = EnumLookup.GetConstant(280040)) Then
                ClearWorksheets()
                Exit Sub
            End If
            _cachedDataSet = New DataSet
            Dim TempSqlStr As String
            ' Both conditions must hold for the first statement variant. VB's And evaluates both
            ' sides here, which is harmless because neither has side effects.
            If (_isDirty And _cachedText IsNot Nothing) Then
                TempSqlStr = ManifestDataHolder.GetString2(411160) & year & ManifestDataHolder.GetString2(410717) & _scaleFactor & ManifestDataHolder.GetString2(411253)
            Else
                TempSqlStr = ManifestDataHolder.GetString2(411278) & year & ManifestDataHolder.GetString2(410717) & _scaleFactor & ManifestDataHolder.GetString2(411253)

            End If
            ' On failure the status text lands in AppSettings.ConnectionStatus. The table lookups
            ' below then work on whatever _cachedDataSet holds.
            _remoteServer.GetDataSet(AppSettings.Connection, TempSqlStr, AppSettings.ConnectionStatus, _cachedDataSet, ManifestDataHolder.GetString2(411377))

            ' The sheet is cleared only when enough rows came back. With too few rows the existing
            ' cell values stay untouched.
            If _cachedDataSet.Tables(EnumLookup.GetInt(280096)).Rows.Count > EnumLookup.GetInt(280100) Then
                ClearWorksheets()
                Dim reValueForIndex As Integer
                Dim reValueColumns As Integer
                Dim columnString As String
                Dim foundRows As DataRow()
                ' Each pass handles one sheet row number. With _hasDetailRows the filter adds a
                ' _scaleFactor condition, so only rows for the selected scale are picked.
                For columnRepeated As Integer = EnumLookup.GetInt(280104) To _fillIndex Step EnumLookup.GetInt(280212)
                    If (_hasDetailRows) Then
                        foundRows = _cachedDataSet.Tables(EnumLookup.GetInt(280108)).Select(ManifestDataHolder.GetString2(411406) & columnRepeated & ManifestDataHolder.GetString2(410717) & _scaleFactor)
                    Else
                        foundRows = _cachedDataSet.Tables(EnumLookup.GetInt(280112)).Select(ManifestDataHolder.GetString2(411406) & columnRepeated)
                    End If


                    ' A row number with no matching data rows is skipped entirely. It gets neither
                    ' its number cell nor an entry in _cellValues.
                    If (Not (foundRows.Length = 0)) Then
                        For reValueColumns = EnumLookup.GetInt(280116) To _columnCount Step EnumLookup.GetInt(280208)
                            ' Only on the first column does the row number get written into the
                            ' prefixed column. When the form is not dirty, the first matched row's
                            ' field is kept in _cellValues for SaveRecordTotals later.
                            If (reValueColumns = EnumLookup.GetInt(280120)) Then
                                ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & (columnRepeated + EnumLookup.GetInt(280124))).Value = columnRepeated
                                If (_isDirty = False) Then
                                    _cellValues.Add(columnRepeated, foundRows(EnumLookup.GetInt(280128)).Item(ManifestDataHolder.GetString2(75992)))
                                End If

                            End If
                            ' Indexes at or past the threshold map to a two-character column name:
                            ' the prefix string plus one character. Smaller indexes map to a
                            ' single character. The same mapping appears in both loops of
                            ' OnFillClick.
                            If (reValueColumns >= EnumLookup.GetInt(280132)) Then
                                reValueForIndex = reValueColumns - EnumLookup.GetInt(280136)
                                columnString = ManifestDataHolder.GetString2(43469) & Chr(reValueForIndex + EnumLookup.GetInt(280140))
                            Else
                                columnString = Chr(reValueColumns + EnumLookup.GetInt(280144))
                            End If

                            ' The data rows are scanned for the first whose field equals this
                            ' column's header cell. Exit For stops at that first match, so later
                            ' duplicates are ignored.
                            For rowCount As Integer = EnumLookup.GetInt(280152) To foundRows.Length - EnumLookup.GetInt(280148) Step EnumLookup.GetInt(280204)
                                If (ExcelObj.ActiveSheet.Range(columnString & ManifestDataHolder.GetString2(77933)).Value = foundRows(rowCount)(ManifestDataHolder.GetString2(411423))) Then
                                    ' When the column's second header cell, once normalized,
                                    ' contains the marker text, the value goes through a
                                    ' UtilHelper member before it is written. Otherwise the raw
                                    ' field is written as is.
                                    If (StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(ExcelObj.ActiveSheet.Range(columnString & ManifestDataHolder.GetString2(128674)).Value)), ManifestDataHolder.GetString2(133362))) Then
                                        Dim targetRange As OWC11.Range = ExcelObj.ActiveSheet.Range(columnString & (columnRepeated + EnumLookup.GetInt(280160)))
                                        Dim currentRow As DataRow = foundRows(rowCount)
                                        ' One argument is passed. copyBack marks it as
                                        ' by-reference, so InvokeSheetMember can report a changed
                                        ' value back.
                                        Dim callArgs As Object() = New Object(EnumLookup.GetInt(280164) - 1) {}
                                        callArgs(EnumLookup.GetInt(280168)) = currentRow(ManifestDataHolder.GetString2(19943))
                                        Dim copyBack As Boolean() = New Boolean(EnumLookup.GetInt(280172) - 1) {}
                                        copyBack(EnumLookup.GetInt(280176)) = EnumLookup.GetInt(280180) <> 0
                                        Dim callResult As Object = MemberInvoker2.InvokeSheetMember(Nothing, GetType(WebControlCS.UtilHelper), ManifestDataHolder.GetString2(91615), callArgs, Nothing, Nothing, copyBack)
                                        ' When the invoked member changed its argument, the new
                                        ' value is written back into the DataRow. This changes
                                        ' _cachedDataSet as well as the sheet.
                                        If copyBack(EnumLookup.GetInt(280184)) Then
                                            currentRow(ManifestDataHolder.GetString2(19943)) = callArgs(EnumLookup.GetInt(280188))
                                        End If
                                        ' The invocation result is turned into a string, cut to a
                                        ' fixed slice, and then one substring is replaced before
                                        ' it reaches the cell.
                                        targetRange.Value = StringReplacer.Replace(SubstringExtractor.Slice(KeyConverter.ToKey(callResult), EnumLookup.GetInt(280192), EnumLookup.GetInt(280196)), ManifestDataHolder.GetString2(134306), ManifestDataHolder.GetString2(3022))
                                    Else
                                        ExcelObj.ActiveSheet.Range(columnString & (columnRepeated + EnumLookup.GetInt(280200))).Value = foundRows(rowCount)(ManifestDataHolder.GetString2(19943))
                                    End If
                                    Exit For
                                End If
                            Next
                        Next 'rowCount
                    End If
                Next 'colCount<<

            End If


        Catch ex As Exception
            ' Any failure only shows the message. Cells already written before the exception stay
            ' on the sheet.
            Dim reVal As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub HandleNameEntry(ByVal refValue As String)

    End Sub

    ''' <summary>
    ''' Fills cmb_year with three fixed entries and preselects one. OnFillClick reads SelectedIndex
    ''' to choose between AppSettings.Original and AppSettings.Current for _scaleFactor.
    ''' </summary>
    Private Sub InitializeYearCombo()
        grp_year.Visible = EnumLookup.GetInt(280216) <> 0
        cmb_year.Items.Clear()
        cmb_year.Items.Add(ManifestDataHolder.GetString2(411436))
        cmb_year.DropDownStyle = CType(EnumLookup.GetInt(280220), ComboBoxStyle)
        cmb_year.Items.Add(ManifestDataHolder.GetString2(25800))
        cmb_year.Items.Add(ManifestDataHolder.GetString2(25846))
        cmb_year.SelectedIndex = EnumLookup.GetInt(280224)
    End Sub

    ''' <summary>
    ''' Saves the Chk_monet state as one of two integer codes. It sends an update statement
    ''' containing the code and keeps the code in AppSettings.WindowX, which LoadFilteredData reads
    ''' back.
    ''' </summary>
    Private Sub SaveMonetMode()
        ' The starting value is always replaced by one of the two branches below.
        Dim doubleCoeff As Integer = EnumLookup.GetInt(280228)
        If (Chk_monet.Checked = True) Then
            doubleCoeff = EnumLookup.GetInt(280232)
        Else
            doubleCoeff = EnumLookup.GetInt(280236)
        End If

        ' A fresh RemoteServer is used here and dropped at the end. Callers that need a connection
        ' afterwards must create their own, as OnFillClick does.
        _remoteServer = New RemoteClass.RemoteServer
        _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetKey(), EnumLookup.GetInt(280240))

        Try

            ' Or evaluates both sides. An empty ConnectionStatus counts as success even when the
            ' returned count differs from the expected value.
            If (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, String.Concat(ManifestDataHolder.GetString2(128300), doubleCoeff.ToString(), ManifestDataHolder.GetString2(12688)), AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(280244) Or AppSettings.ConnectionStatus = "") Then
            Else
                Dim reVal As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
            End If
            ' WindowX is updated even after the status message is shown. Only an exception thrown
            ' before this line prevents the update.
            AppSettings.WindowX = doubleCoeff


        Catch ex As Exception
            Dim reVal As DialogResult = MessageBox.Show(ex.Message)
        End Try
        _remoteServer = Nothing
    End Sub

    ''' <summary>
    ''' Saves the sheet's rows and then reloads them. The steps run in order: find the last row,
    ''' check the year and category selections, and validate every filled cell. Then it opens a
    ''' connection, runs RunLookupQuery and writes each filled cell through WriteTupleRow. Last, it
    ''' writes summaries, shows completion and calls LoadFilteredData. Any validation failure exits
    ''' before the database is touched.
    ''' </summary>
    Private Sub OnFillClick(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Save.Click
        Dim rowIndex As Integer, columnIndex As Integer
        Dim cellNumber As Double
        Dim cellFormat As String, cellText As String
        Dim rowNumber As Double
        Dim columnName As String
        Try
            ' The last row comes from the active cell address: the text after the separator plus
            ' an offset, parsed as a number. If the address has no usable number, a fixed fallback
            ' is used. This value bounds both row loops.
            AppSettings.ScrollOffsetY = CInt(NumberConverter.Format(StringSlicer.Substring(ActiveCellAddressReader.GetAddress(ExcelObj), CharIndexFinder.IndexOf(ActiveCellAddressReader.GetAddress(ExcelObj), ManifestDataHolder.GetString2(58819)) + EnumLookup.GetInt(280260))))
        Catch ex As Exception
            AppSettings.ScrollOffsetY = EnumLookup.GetInt(280264)
        End Try
        ' Comparison binds tighter than And. This means the sheet is blocked when the year group
        ' is visible and the index test matches the flag. The combo is then focused and nothing is
        ' saved.
        If grp_year.Visible And (cmb_year.SelectedIndex > EnumLookup.GetInt(280268)) = (EnumLookup.GetInt(280272) <> 0) Then
            Dim yearResult As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(411463), ManifestDataHolder.GetString2(49885), CType(EnumLookup.GetInt(280276), MessageBoxButtons), CType(EnumLookup.GetInt(280280), MessageBoxIcon))
            ControlActivator.ActivateControl(cmb_year)
            cmb_year.Focus()
            Exit Sub
        End If
        ' Other indexes leave _scaleFactor at the value from the previous click.
        If cmb_year.SelectedIndex = EnumLookup.GetInt(280284) Then
            _scaleFactor = NumberConverter.Format(AppSettings.Original)
        ElseIf cmb_year.SelectedIndex = EnumLookup.GetInt(280288) Then
            _scaleFactor = NumberConverter.Format(AppSettings.Current)
        End If
        ' SaveMonetMode runs only for matching _cellKey values. It leaves _remoteServer as
        ' Nothing, which is why a new one is created further down.
        If StringMatcher.Contains(TextNormalizer.Normalize(_cellKey), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(399735))) Then
            SaveMonetMode()
        End If
        Try
            _columnTable = New Hashtable
            If EnabledFlagReader.IsProtected(ExcelObj.ActiveSheet.Name) Then
                SheetProtectionToggler.SetSheetFlag(ExcelObj.ActiveSheet.Name, EnumLookup.GetInt(280292) <> 0)
            End If
            ' With the category group visible and item 0 selected, one of two messages is chosen
            ' by lbl_Name. The click ends without saving.
            If GroupBox1.Visible Then
                If CategoryCombo.SelectedIndex = 0 Then
                    If lbl_Name.Text = ManifestDataHolder.GetString2(410290) Then
                        Dim nameResult As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(411502), ManifestDataHolder.GetString2(49885), CType(EnumLookup.GetInt(280300), MessageBoxButtons), CType(EnumLookup.GetInt(280304), MessageBoxIcon))
                    Else
                        Dim categoryResult As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(411575), ManifestDataHolder.GetString2(49885), CType(EnumLookup.GetInt(280308), MessageBoxButtons), CType(EnumLookup.GetInt(280312), MessageBoxIcon))
                    End If
                    Exit Sub
                End If
            End If
            ' FormatRowsInteractively returning False cancels the save before validation.
            If _hasDetailRows Then
                If Not FormatRowsInteractively() Then
                    Exit Sub
                End If
            End If
            Dim offsetIndex As Integer
            ' Validation pass. It stops at the first row where either key column is too short.
            ' Each non-empty cell goes to ValidateFillInput, and the first rejection ends the
            ' whole handler.
            For rowIndex = EnumLookup.GetInt(280316) To AppSettings.ScrollOffsetY Step EnumLookup.GetInt(280372)
                If Not (CountChecker.GetLength(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.ReadCell(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & rowIndex))))) > EnumLookup.GetInt(280320) And CountChecker.GetLength(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.ReadCell(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & rowIndex))))) > EnumLookup.GetInt(280324)) Then
                    Exit For
                End If
                ' The column bound here is _columnCount plus an offset, not the _columnCount used
                ' by LoadFilteredData.
                For columnIndex = EnumLookup.GetInt(280332) To _columnCount + EnumLookup.GetInt(280328) Step EnumLookup.GetInt(280368)
                    If columnIndex > EnumLookup.GetInt(280336) Then
                        offsetIndex = columnIndex - EnumLookup.GetInt(280340)
                        columnName = ManifestDataHolder.GetString2(43469) & Chr(offsetIndex + EnumLookup.GetInt(280344))
                    Else
                        columnName = Chr(columnIndex + EnumLookup.GetInt(280348))
                    End If
                    cellText = ""
                    cellText = StringConverter.ToText(RangeContentReader.ReadCell(ExcelObj.ActiveSheet.Range(columnName & rowIndex)))
                    If StringConverter2.AsString(cellText) = "" And FontColorReader.GetColor(FontAccessor.GetFont(ExcelObj.ActiveSheet.Range(columnName & ManifestDataHolder.GetString2(12221)))) = ManifestDataHolder.GetString2(130710) Then
                    Else
                        If StringConverter2.AsString(cellText) <> "" Then
                            If Not ValidateFillInput(cellText, columnName, rowIndex) Then
                                Exit Sub
                            End If
                        End If
                    End If
                Next
            Next
            ' Created before RunLookupQuery. This same instance is later passed to
            ' WriteSummaryRows and reused by LoadFilteredData.
            _remoteServer = New RemoteClass.RemoteServer
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.GetKey(), EnumLookup.GetInt(280376))
            Dim lookupResult As Object = RunLookupQuery()
            ' Write pass. Unlike the validation pass, it does not stop at an empty row; it skips
            ' it. rowNumber starts at 0 and increases only for rows with a filled key column, so
            ' it counts written rows, not sheet rows.
            For rowIndex = EnumLookup.GetInt(280380) To AppSettings.ScrollOffsetY Step EnumLookup.GetInt(280460)
                If CountChecker.GetLength(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.ReadCell(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43489) & rowIndex))))) > EnumLookup.GetInt(280384) Then
                    rowNumber += EnumLookup.GetConstant(280388)
                    For columnIndex = EnumLookup.GetInt(280400) To _columnCount + EnumLookup.GetInt(280396) Step EnumLookup.GetInt(280456)
                        If columnIndex > EnumLookup.GetInt(280404) Then
                            Dim shiftedIndex As Integer = columnIndex - EnumLookup.GetInt(280408)
                            columnName = ManifestDataHolder.GetString2(43469) & Chr(shiftedIndex + EnumLookup.GetInt(280412))
                        Else
                            columnName = Chr(columnIndex + EnumLookup.GetInt(280416))
                        End If
                        cellText = ""
                        ' Columns whose header contains the marker are read as dates and stored
                        ' through UtilHelper.DateToNumber. An empty cell there leaves cellText
                        ' empty, so nothing is written for it.
                        If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(RangeContentReader.ReadCell(ExcelObj.ActiveSheet.Range(columnName & EnumLookup.GetInt(280420))))), ManifestDataHolder.GetString2(133362)) Then
                            If StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.ReadCell(ExcelObj.ActiveSheet.Range(columnName & rowIndex)))) <> "" Then
                                cellText = TextValueConverter.ToText(WebControlCS.UtilHelper.DateToNumber(DateValueConverter.ToDate(RangeContentReader.ReadCell(ExcelObj.ActiveSheet.Range(columnName & rowIndex)))))
                            End If
                        Else
                            cellText = StringConverter.ToText(RangeContentReader.ReadCell(ExcelObj.ActiveSheet.Range(columnName & rowIndex)))
                        End If
                        If StringConverter2.AsString(cellText) <> "" Then
                            ' For columns whose header equals this text, every occurrence of the
                            ' substring is removed from the value before saving.
                            If StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.ReadCell(ExcelObj.ActiveSheet.Range(columnName & EnumLookup.GetInt(280432))))) = ManifestDataHolder.GetString2(129509) Then
                                If StringMatcher.Contains(cellText, ManifestDataHolder.GetString2(4555)) Then
                                    cellText = StringReplacer.Replace(cellText, ManifestDataHolder.GetString2(4555), "")
                                End If
                            End If
                            ' Each column's number and format come from fixed header rows of the
                            ' same column. Each non-empty cell becomes one WriteTupleRow call
                            ' keyed by rowNumber.
                            cellNumber = ValueTextConverter.ToDouble(RangeContentReader.ReadCell(ExcelObj.ActiveSheet.Range(columnName & ManifestDataHolder.GetString2(77933))))
                            cellFormat = StringConverter.ToText(RangeContentReader.ReadCell(ExcelObj.ActiveSheet.Range(columnName & ManifestDataHolder.GetString2(80673))))
                            WriteTupleRow(CInt(rowNumber), CStr(cellNumber), cellFormat, cellText)
                            ' At one specific column, row totals are saved. This happens only when
                            ' the previous LoadFilteredData filled _cellValues and the dirty state
                            ' matches the flag.
                            If columnIndex = EnumLookup.GetInt(280440) Then
                                If _cellValues.Count > EnumLookup.GetInt(280444) And _isDirty = (EnumLookup.GetInt(280448) <> 0) Then
                                    SaveRecordTotals(rowIndex - EnumLookup.GetInt(280452))
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            If _hasDetailRows Then
                WriteSummaryRows(_remoteServer)
                If FormRegistry.TagNotesForm IsNot Nothing Then
                    ' The notes form is refreshed only when it exists and is open, so it shows the
                    ' rows just written.
                    If FormShownChecker.IsOpen(FormRegistry.TagNotesForm) Then
                        FormRegistry.TagNotesForm.refreshData()
                    End If
                End If
            End If
            ' After the loop, rowIndex holds the value the loop stopped at. That value decides
            ' whether the completion message appears. Btn_FillDir is then enabled according to
            ' whether the checked cell is empty.
            If rowIndex > EnumLookup.GetInt(280464) Then
                MsgBox(ManifestDataHolder.GetString2(45201), CType(EnumLookup.GetInt(280468), MsgBoxStyle))
                If RangeContentReader.ReadCell(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(134363))) = Nothing Then
                    EnabledStateSetter.SetEnabled(Btn_FillDir, EnumLookup.GetInt(280476) <> 0)
                Else
                    EnabledStateSetter.SetEnabled(Btn_FillDir, EnumLookup.GetInt(280480) <> 0)
                End If
            End If
            ' Reload branch. The category text looked up from _cellTable becomes _cachedText. That
            ' text drives QueryResultValue, _adjustedValue, the new last row and the
            ' LoadFilteredData argument, in that order. LoadFilteredData must run after
            ' _adjustedValue is set, because it tests that field.
            If _isDirty And GroupBox1.Visible Then
                _cachedText = StringConverter.ToText(_cellTable(ComboSelectedValueReader.GetSelection(CategoryCombo)))
                Dim categoryValue As Double = QueryResultValue(TextNumberParser.ToNumber(_cachedText))
                _adjustedValue = categoryValue
                ' A positive result sets the last row to that result plus an offset. Otherwise a
                ' fixed row is used.
                If categoryValue > EnumLookup.GetConstant(280484) Then
                    AppSettings.ScrollOffsetY = CInt(categoryValue + EnumLookup.GetConstant(280492))
                Else
                    AppSettings.ScrollOffsetY = EnumLookup.GetInt(280500)
                End If
                If _hasDetailRows Then
                    WriteReportRows()
                End If
                LoadFilteredData(TextNumberParser.ToNumber(_cachedText))
                ResetSheetValues()
            Else
                ' The same sequence as the branch above, but keyed on IdLabel instead of the
                ' category. ResetSheetValues is not called here.
                Dim idValue As Double = QueryResultValue(NumberConverter.Format(IdLabel.Text))
                _adjustedValue = idValue
                If idValue > EnumLookup.GetConstant(280504) Then
                    AppSettings.ScrollOffsetY = CInt(idValue + EnumLookup.GetConstant(280512))
                Else
                    AppSettings.ScrollOffsetY = EnumLookup.GetInt(280520)
                End If
                If _hasDetailRows Then
                    WriteReportRows()
                End If
                LoadFilteredData(TextNumberParser.ToNumber(IdLabel.Text))
            End If
        Catch ex As Exception
            ' A failure anywhere after the first checks only shows the message. Rows already sent
            ' through WriteTupleRow stay written.
            Dim reVal As DialogResult = MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs one statement over _remoteServer, which must already be initialised. The statement is
    ''' built from IdLabel and _scaleFactor, and also from _cachedText when the form is dirty and
    ''' _cachedText is set. No value is assigned to the function, so it returns Nothing.
    ''' </summary>
    Private Function RunLookupQuery() As Object
        _dbCommand = New OleDbCommand
        Dim queryText As String
        If _isDirty And _cachedText IsNot Nothing Then
            queryText = ManifestDataHolder.GetString2(411642) & _cachedText & ManifestDataHolder.GetString2(411731) & IdLabel.Text & ManifestDataHolder.GetString2(410717) & _scaleFactor
        Else
            queryText = ManifestDataHolder.GetString2(411768) & IdLabel.Text & ManifestDataHolder.GetString2(410717) & _scaleFactor
        End If
        ' As in SaveMonetMode, an empty ConnectionStatus is treated as success. Otherwise the
        ' status text is shown and the save continues.
        If (_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, queryText, AppSettings.ConnectionStatus, Nothing) = EnumLookup.GetInt(280552) Or AppSettings.ConnectionStatus = "") Then
        Else
            Dim reVal As DialogResult = MessageBox.Show(AppSettings.ConnectionStatus)
        End If
    End Function
End Class
