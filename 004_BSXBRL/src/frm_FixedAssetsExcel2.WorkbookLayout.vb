' Partial form code that lays out and formats worksheets on the ExcelObj and AxSpreadsheet1
' controls, and on a btn_save click runs the whole save path. That path fills headers and labels,
' formats rows, shows a wait form and sets sheet protection flags. It then validates and packs
' each qualifying row of the ExcelObj sheet into an ArrayList for ExportFixedAssets. Depending on
' AppSettings.Original and on whether any row was exported, it saves a summary and asset rows,
' reloads several datasets through _remoteServer and refreshes the asset view. LookupMainCode,
' LookupSecondaryCode and BuildFilterText read the datasets that this reload fills.
Imports System.Data.OleDb
Imports App
Imports App.EnumLookup
Imports App.ManifestDataHolder
Partial Public Class frm_FixedAssetsExcel2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills four cells on each row of a looped range with text built from fixed fragments and that
    ''' row's number, then writes four fixed cells on AxSpreadsheet1. Any failure is shown with a
    ''' prefixed message. Cells written before the failure stay written, and the fixed cells are
    ''' skipped if the loop throws.
    ''' </summary>
    Private Sub WriteHeaders(Optional ByVal Tid As Integer = 1)
        Try
            ' The start, end and step all come from lookups. If the start is past the end with a
            ' positive step, the body never runs and only the fixed cells are written.
            For date1 As Integer = GetInt(295916) To GetInt(296044) Step GetInt(296040)
                Dim CellItemName As OWC11.Range = ExcelObj.ActiveSheet.Range(GetString2(43682) & date1)
                ' The row number is placed after every fragment, so the value written into each
                ' row refers only to its own row. For row 7, every fragment is followed by 7.
                CellItemName.Value = GetString2(44177) & date1 & GetString2(44182) & date1 & GetString2(43792) & date1
                Dim date1Add As OWC11.Range = ExcelObj.ActiveSheet.Range(GetString2(44533) & date1)
                date1Add.Value = GetString2(134314) & date1 & GetString2(62184) & date1 & GetString2(62189) & date1 & GetString2(414569) & date1
                Dim CellList As OWC11.Range = ExcelObj.ActiveSheet.Range(GetString2(44174) & date1)
                CellList.Value = GetString2(414574) & date1 & GetString2(414579) & date1 & GetString2(62224) & date1
                Dim CellSubtract As OWC11.Range = ExcelObj.ActiveSheet.Range(GetString2(44539) & date1)
                CellSubtract.Value = GetString2(44177) & date1 & GetString2(62179) & date1 & GetString2(62209) & date1
            Next

            AxSpreadsheet1.ActiveSheet.Range(GetString2(44291)).Value = GetString2(44296)
            AxSpreadsheet1.ActiveSheet.Range(GetString2(44315)).Value = GetString2(44320)
            AxSpreadsheet1.ActiveSheet.Range(GetString2(44345)).Value = GetString2(44350)
            AxSpreadsheet1.ActiveSheet.Range(GetString2(1189)).Value = GetString2(44369)

        Catch ex As Exception
            SessionState.ShowError(GetString2(419765) & ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Applies sheet-wide fonts, scaled column settings, view toggles, per-column fonts and the
    ''' control position, in that order. A failure after the font step stops the remaining steps and
    ''' shows a prefixed error.
    ''' </summary>
    Private Sub FormatWorkbook()
        Try
            Dim index As Integer
            ' This inner Try swallows any failure of the sheet-wide font size and colour, so the
            ' width and view settings below still run.
            Try
                RangeFontSizeSetter.Apply(SheetCellsGetter.GetCells(ExcelObj.ActiveSheet).Font, GetConstant(296048))
                FontColorSetter.Apply(SheetCellsGetter.GetCells(ExcelObj.ActiveSheet).Font, GetString2(69202))
                RangeFontSizeSetter.Apply(SheetCellsGetter.GetCells(AxSpreadsheet1.ActiveSheet).Font, GetConstant(296056))
                FontColorSetter.Apply(SheetCellsGetter.GetCells(AxSpreadsheet1.ActiveSheet).Font, GetString2(69202))
            Catch ex As Exception
            End Try

            ' CallByName sets a late-bound property, named by a lookup string, on one item of the
            ' sheet's collection. The value is scaled by ScaleFactor, so a constant of 10 with
            ' ScaleFactor 1.25 sets 12.5.
            CallByName(WorksheetRangeReader.GetItems(ExcelObj.ActiveSheet)(GetInt(296064)), GetString2(43724), CallType.Let, GetConstant(296076) * ScaleFactor)
            CallByName(WorksheetRangeReader.GetItems(ExcelObj.ActiveSheet)(GetInt(296092)), GetString2(43724), CallType.Let, GetConstant(296104) * ScaleFactor)
            ' Gives the same scaled value to each item in a contiguous run of indexes.
            For index = GetInt(296120) To GetInt(296152) Step GetInt(296148)
                CallByName(WorksheetRangeReader.GetItems(ExcelObj.ActiveSheet)(index), GetString2(43724), CallType.Let, GetConstant(296132) * ScaleFactor)
            Next

            For index = GetInt(296156) To GetInt(296188) Step GetInt(296184)
                CallByName(WorksheetRangeReader.GetItems(AxSpreadsheet1.ActiveSheet)(index), GetString2(43724), CallType.Let, GetConstant(296168) * ScaleFactor)
            Next

            ' Each view toggle receives True when its lookup integer is nonzero and False when it
            ' is zero.
            ComRangeSelector.SelectRange(ExcelObj.ActiveSheet.Range(GetString2(43747)))
            GridlinesToggle.SetValue(ComObjectAccess.GetSheet(ExcelObj.ActiveSheet), GetInt(296192) <> 0)
            HeadersToggle.SetValue(ComObjectAccess.GetSheet(ExcelObj.ActiveSheet), GetInt(296196) <> 0)
            FreezePaneToggle.SetValue(ComObjectAccess.GetSheet(ExcelObj.ActiveSheet), GetInt(296200) <> 0)

            For index = GetInt(296204) To GetInt(296212) Step GetInt(296208)
                FontApplier.Apply(ExcelObj.ActiveSheet.Range(GetString2(43682) & index).Font, GetString2(43797))
                FontApplier.Apply(ExcelObj.ActiveSheet.Range(GetString2(44533) & index).Font, GetString2(43797))
                FontApplier.Apply(ExcelObj.ActiveSheet.Range(GetString2(44536) & index).Font, GetString2(43797))
                FontApplier.Apply(ExcelObj.ActiveSheet.Range(GetString2(44174) & index).Font, GetString2(43797))
                FontApplier.Apply(ExcelObj.ActiveSheet.Range(GetString2(44539) & index).Font, GetString2(43797))
                FontApplier.Apply(ExcelObj.ActiveSheet.Range(GetString2(44542) & index).Font, GetString2(43797))
                FontApplier.Apply(ExcelObj.ActiveSheet.Range(GetString2(44545) & index).Font, GetString2(43797))
                FontApplier.Apply(ExcelObj.ActiveSheet.Range(GetString2(44548) & index).Font, GetString2(43797))
                FontApplier.Apply(ExcelObj.ActiveSheet.Range(GetString2(44551) & index).Font, GetString2(43797))
            Next

            ' This is a two-step late-bound call: get a sub-object of the item, then set a
            ' property on it. A misspelt member name fails only at run time and lands in the outer
            ' Catch.
            CallByName(CallByName(WorksheetRangeReader.GetItems(AxSpreadsheet1.ActiveSheet)(GetInt(296216)), GetString2(69239), CallType.Get), GetString2(69248), CallType.Let, GetString2(43797))
            CallByName(CallByName(WorksheetRangeReader.GetItems(AxSpreadsheet1.ActiveSheet)(GetInt(296240)), GetString2(69239), CallType.Get), GetString2(69248), CallType.Let, GetString2(43797))
            CallByName(CallByName(WorksheetRangeReader.GetItems(AxSpreadsheet1.ActiveSheet)(GetInt(296264)), GetString2(69239), CallType.Get), GetString2(69248), CallType.Let, GetString2(43797))
            CallByName(CallByName(WorksheetRangeReader.GetItems(AxSpreadsheet1.ActiveSheet)(GetInt(296288)), GetString2(69239), CallType.Get), GetString2(69248), CallType.Let, GetString2(43797))

            AxSpreadsheet1.Location = New System.Drawing.Point(GetInt(296312), GetInt(296316))
        Catch ex As Exception
            SessionState.ShowError(GetString2(419794) & ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Although named as a load handler, this runs on btn_save.Click. Everything before the Try at
    ''' 117 has no handler here, so an exception from FormatDataRows, validation or ExecuteUpdate
    ''' leaves the method with the wait form still open.
    ''' </summary>
    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_save.Click
        ' The shared margin and start-row fields are set before the layout calls below run.
        LeftMargin = GetConstant(296320)
        TopMargin = GetConstant(296328)
        BottomMargin = GetConstant(296336)
        StartRow = GetInt(296344)

        WriteHeaders(GetInt(296348))

        UpdateLabelTexts(GetInt(296352))

        FormatDataRows()

        ' A new wait form is created on every click. Run is called after Show and before the
        ' long-running work.
        AppSettings.WaitForm = New frm_wait
        AppSettings.WaitForm.Show()
        PendingEventsProcessor.Run()
        ' Each of the three sheets changes its protection flag only when EnabledFlagReader reports
        ' it set. The new value comes from comparing a lookup integer with zero.
        If EnabledFlagReader.IsSet(ComObjectAccess.GetSheet(ExcelObj.ActiveSheet)) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(ExcelObj.ActiveSheet), GetInt(296356) <> 0)
        End If
        If EnabledFlagReader.IsSet(ComObjectAccess.GetSheet(Excel_AI.ActiveSheet)) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(Excel_AI.ActiveSheet), GetInt(296360) <> 0)
        End If
        If EnabledFlagReader.IsSet(ComObjectAccess.GetSheet(AxSpreadsheet1.ActiveSheet)) Then
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheet(AxSpreadsheet1.ActiveSheet), GetInt(296364) <> 0)
        End If

        ' On validation failure, the wait form is closed before leaving. ResultList and the export
        ' loop are untouched.
        If ValidateFixedAssetSheet() = False Then
            AppSettings.WaitForm.Close()
            Exit Sub
        End If

        ' ResultList starts as an empty list on every save, before ExecuteUpdate runs.
        ResultList = New ArrayList()

        Call ExecuteUpdate(_remoteServer)

        ' An exception anywhere in this block ends the handler. Any steps after the failing line
        ' do not run; the Catch closes the wait form and shows the error.
        Try
            Dim strQuery As String
            Dim isUpdated As Boolean = GetInt(296368) <> 0
            Dim BSFASI As Integer = GetInt(296372)
            ' Rows are only scanned when one fixed cell of the key column is non-empty after
            ' Clean. Otherwise nothing is exported and isUpdated keeps its initial value.
            If StringConverter2.AsString(SessionState.Clean(ExcelObj.ActiveSheet.Range(GetString2(43469) & GetInt(296376)).Value)) <> "" Then
                For BSFASI = GetInt(296384) To GetInt(296464) Step GetInt(296460)
                    ' A row qualifies only when the count taken from its key cell exceeds the
                    ' lookup threshold.
                    If CountChecker.Count(StringConverter2.AsString(KeyConverter.ToKey(ExcelObj.ActiveSheet.Range(GetString2(43469) & BSFASI).Value))) > GetInt(296388) Then
                        ' The order of the Add calls fixes each value's position in the list that
                        ' ExportFixedAssets receives. Reordering or inserting an Add shifts every
                        ' later field.
                        Dim Itemnameofconcept1 As ArrayList = New ArrayList
                        Dim Itemoforientation As Integer = Itemnameofconcept1.Add(FILTER_Part(StrConv(StringConverter.ToText(ExcelObj.ActiveSheet.Range(GetString2(43469) & BSFASI).Value), CType(GetInt(296392), VbStrConv), GetInt(296396))))
                        Dim ContextforInstant As Integer = Itemnameofconcept1.Add(NormalizeCellText(KeyConverter.ToKey(ExcelObj.ActiveSheet.Range(GetString2(43489) & BSFASI).Value).Replace(GetString2(44521), "")))
                        Dim ItemofBook As Integer = Itemnameofconcept1.Add(NormalizeCellText(StringConverter.ToText(ExcelObj.ActiveSheet.Range(GetString2(43513) & BSFASI).Value)))
                        Dim ItemofTax As Integer = Itemnameofconcept1.Add(NormalizeCellText(StringConverter.ToText(ExcelObj.ActiveSheet.Range(GetString2(3179) & BSFASI).Value)))
                        Dim ContextforCurrentYearInstant As Integer = Itemnameofconcept1.Add(NormalizeCellText(StringConverter.ToText(ExcelObj.ActiveSheet.Range(GetString2(43634) & BSFASI).Value)))
                        Dim ItemofCurrentYearAm As Integer = Itemnameofconcept1.Add(NormalizeCellText(StringConverter.ToText(ExcelObj.ActiveSheet.Range(GetString2(43682) & BSFASI).Value)))
                        Dim ContextforPreviousYearInstant As Integer = Itemnameofconcept1.Add(NormalizeCellText(StringConverter.ToText(ExcelObj.ActiveSheet.Range(GetString2(44524) & BSFASI).Value)))
                        Dim ItemofPreviousYearAm As Integer = Itemnameofconcept1.Add(NormalizeCellText(StringConverter.ToText(ExcelObj.ActiveSheet.Range(GetString2(44527) & BSFASI).Value)))
                        Dim ItemfPreviousYearAm As Integer = Itemnameofconcept1.Add(NormalizeCellText(StringConverter.ToText(ExcelObj.ActiveSheet.Range(GetString2(3176) & BSFASI).Value)))
                        Dim ItemofCap As Integer = Itemnameofconcept1.Add(NormalizeCellText(StringConverter.ToText(ExcelObj.ActiveSheet.Range(GetString2(44530) & BSFASI).Value)))
                        Dim ItemofTotal As Integer = Itemnameofconcept1.Add(NormalizeCellText(StringConverter.ToText(ExcelObj.ActiveSheet.Range(GetString2(44533) & BSFASI).Value)))
                        Dim ItemofGross As Integer = Itemnameofconcept1.Add(NormalizeCellText(StringConverter.ToText(ExcelObj.ActiveSheet.Range(GetString2(44536) & BSFASI).Value)))
                        Dim ItemofGross1 As Integer = Itemnameofconcept1.Add(NormalizeCellText(StringConverter.ToText(ExcelObj.ActiveSheet.Range(GetString2(44174) & BSFASI).Value)))
                        Dim ItemofGross2 As Integer = Itemnameofconcept1.Add(NormalizeCellText(StringConverter.ToText(ExcelObj.ActiveSheet.Range(GetString2(44539) & BSFASI).Value)))
                        Dim ListofAssets As ArrayList = New ArrayList
                        ' The two items added next are taken from fixed indexes of the
                        ' LoadFilterList result. A shorter list throws and ends the whole loop
                        ' through the outer Catch.
                        ListofAssets = LoadFilterList(StringConverter.ToText(ExcelObj.ActiveSheet.Range(GetString2(43469) & BSFASI).Value))
                        Dim itapn As Integer = Itemnameofconcept1.Add(ListofAssets.Item(GetInt(296400)))
                        Dim itadr As Integer = Itemnameofconcept1.Add(ListofAssets.Item(GetInt(296404)))
                        Dim itClasApre As Integer = Itemnameofconcept1.Add(NormalizeCellText(StringConverter.ToText(ExcelObj.ActiveSheet.Range(GetString2(44545) & BSFASI).Value)))
                        Dim ItemAssetClassfr As Integer = Itemnameofconcept1.Add(NormalizeCellText(StringConverter.ToText(ExcelObj.ActiveSheet.Range(GetString2(44548) & BSFASI).Value)))

                        ' When ReportType matches one of the two keys, one more element is added:
                        ' the cell value for the listed key values, or "" otherwise. When
                        ' ReportType matches neither key, nothing is added and the list is one
                        ' element shorter.
                        If TextNormalizer.Normalize(ReportType) = TextNormalizer.NormalizeKey(GetString2(13338)) Then
                            If TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(ExcelObj.ActiveSheet.Range(GetString2(43469) & BSFASI).Value))) = StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(62287))) Or StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(ExcelObj.ActiveSheet.Range(GetString2(43469) & BSFASI).Value))) = TextNormalizer.Normalize(StringConverter2.AsText(GetString2(62378))) Or StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(ExcelObj.ActiveSheet.Range(GetString2(43469) & BSFASI).Value))) = StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(62449))) Then
                                Dim ItemofPreCapailAmoun As Integer = Itemnameofconcept1.Add(NormalizeCellText(StringConverter.ToText(ExcelObj.ActiveSheet.Range(GetString2(44551) & BSFASI).Value)))
                            Else
                                Dim ItemofPreCapailAmoun As Integer = Itemnameofconcept1.Add("")
                            End If
                        ElseIf TextNormalizer.Normalize(ReportType) = TextNormalizer.NormalizeKey(GetString2(13402)) Then
                            If TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(ExcelObj.ActiveSheet.Range(GetString2(43469) & BSFASI).Value))) = StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(44563))) Or StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(ExcelObj.ActiveSheet.Range(GetString2(43469) & BSFASI).Value))) = StringConverter2.AsString(TextNormalizer.NormalizeKey(GetString2(44668))) Then
                                Dim ItemofPreCapailAmoun As Integer = Itemnameofconcept1.Add(NormalizeCellText(StringConverter.ToText(ExcelObj.ActiveSheet.Range(GetString2(44551) & BSFASI).Value)))
                            Else
                                Dim ItemofPreCapailAmoun As Integer = Itemnameofconcept1.Add("")
                            End If
                        End If
                        ' With AiCheckBox checked, three more values are appended, read from the
                        ' same row number on the Excel_AI sheet.
                        If AiCheckBox.Checked Then
                            Dim itapnkdo As Integer = Itemnameofconcept1.Add(NormalizeCellText(StringConverter.ToText(Excel_AI.ActiveSheet.Range(GetString2(43513) & BSFASI).Value)))
                            Dim Itemofpunekjd As Integer = Itemnameofconcept1.Add(NormalizeCellText(StringConverter.ToText(Excel_AI.ActiveSheet.Range(GetString2(3179) & BSFASI).Value)))
                            Dim itemADDr As Integer = Itemnameofconcept1.Add(NormalizeCellText(StringConverter.ToText(Excel_AI.ActiveSheet.Range(GetString2(43634) & BSFASI).Value)))

                        End If
                        ' isUpdated is set after each export, so it reflects whether any row
                        ' reached ExportFixedAssets.
                        Dim exportResult As Integer = ExportFixedAssets(_remoteServer, Itemnameofconcept1)
                        isUpdated = GetInt(296456) <> 0
                    End If
                Next
            End If

            ' The If expression is 1 when the formatted Original is below the constant and 0
            ' otherwise. Saving then needs that bit to equal the lookup integer and isUpdated to
            ' be true. For example, with Original 2 and constant 3 the bit is 1. The ElseIf saves
            ' whenever Original equals a fixed string, even if no row was exported.
            If If(Not (NumberConverter.Format(AppSettings.Original) >= GetConstant(296468)), 1, 0) = GetInt(296476) And isUpdated Then
                SaveSummary(_remoteServer)
                SaveAssetRows(_remoteServer)
            ElseIf AppSettings.Original = GetString2(42025) Then
                SaveSummary(_remoteServer)
                SaveAssetRows(_remoteServer)
            End If

            ' The five queries run in sequence, and a failing one skips the rest and ImportAssets.
            ' The last query appends ReportType to its text and also uses it as the table name.
            If AppSettings.Original = GetString2(42025) Then
                Command = New OleDbCommand
                SecondaryData = New DataSet
                LookupData = New DataSet
                ExtraData = New DataSet

                strQuery = GetString2(44800)
                _remoteServer.GetDataSet(AppSettings.Connection, strQuery, AppSettings.ConnectionStatus, _assetDataSet, GetString2(44861))
                strQuery = GetString2(44894)
                _remoteServer.GetDataSet(AppSettings.Connection, strQuery, AppSettings.ConnectionStatus, SecondaryData, GetString2(44953))
                strQuery = GetString2(44984)
                _remoteServer.GetDataSet(AppSettings.Connection, strQuery, AppSettings.ConnectionStatus, LookupData, GetString2(45037))
                strQuery = GetString2(45062)
                _remoteServer.GetDataSet(AppSettings.Connection, strQuery, AppSettings.ConnectionStatus, ExtraData, GetString2(45131))
                strQuery = GetString2(45172) & ReportType
                _remoteServer.GetDataSet(AppSettings.Connection, strQuery, AppSettings.ConnectionStatus, DetailData, ReportType)

                ImportAssets()
            End If

            ' LoadAssetData runs on every path that reaches this point, whether or not anything
            ' was saved.
            LoadAssetData()

            AppSettings.WaitForm.Close()
            Dim VarYesNo As MsgBoxResult = MsgBox(GetString2(45201), CType(GetInt(296488), MsgBoxStyle))
        Catch ex As Exception
            ' The wait form may already be closed if the message box threw, so it is closed only
            ' when present and not disposed.
            If AppSettings.WaitForm IsNot Nothing AndAlso Not AppSettings.WaitForm.IsDisposed Then
                AppSettings.WaitForm.Close()
            End If
            SessionState.ShowError(ExceptionFormatter.FormatMessage(ex))
        End Try

    End Sub

    ''' <summary>
    ''' Filters the dataset's table with strItem wrapped in fixed fragments, then takes the row at a
    ''' lookup index and converts the named column with CInt. No match, a DBNull, a bad index or a
    ''' missing table all return the fallback lookup value instead of throwing.
    ''' </summary>
    Private Function LookupMainCode(ByVal strItem As String) As Integer
        Dim intCode As Integer
        Try
            intCode = CInt(_assetDataSet.Tables(GetInt(296492)).Select(GetString2(45226) & strItem & GetString2(12688))(GetInt(296496))(GetString2(26016)))
        Catch ex As Exception
            intCode = GetInt(296500)
        End Try
        Return intCode
    End Function

    Private Function LookupSecondaryCode(ByVal strItem As String) As Integer
        Dim intCode As Integer
        Try
            intCode = CInt(SecondaryData.Tables(GetInt(296504)).Select(GetString2(45226) & strItem & GetString2(12688))(GetInt(296508))(GetString2(26016)))
        Catch ex As Exception
            intCode = GetInt(296512)
        End Try
        Return intCode
    End Function

    ''' <summary>
    ''' As a side effect, sets CodeColumn, NameColumn, CodeIndex and NameIndex, so any reader of
    ''' those fields depends on this running first. It then selects rows with a filter built from
    ''' the two column numbers.
    ''' </summary>
    Private Function BuildFilterText() As String
        Dim strFilter As String = ""
        CodeColumn = LookupMainCode(GetString2(45243))
        NameColumn = LookupMainCode(GetString2(45282))
        CodeIndex = LookupSecondaryCode(GetString2(45243))
        NameIndex = LookupSecondaryCode(GetString2(45282))
        Dim parentCode As Integer = LookupMainCode(GetString2(45365))
        Try
            Dim rows As DataRow() = _assetDataSet.Tables(GetInt(296516)).Select(GetString2(45430) & NameColumn & GetString2(45457) & CodeColumn & GetString2(45498))
            For Each row As DataRow In rows
                ' The check is a substring test on the text, so a parentCode of 12 also excludes a
                ' row whose value contains 123. Each kept row adds its code followed by a
                ' separator.
                If Not StringMatcher.Contains(KeyConverter.ToKey(row(GetString2(45505))), parentCode.ToString()) Then
                    strFilter = strFilter & KeyConverter.ToKey(row(GetString2(26016))) & GetString2(4555)
                End If
            Next
        Catch ex As Exception
        End Try
        ' The closing fragment is always appended. If the Select throws, the rows gathered so far
        ' are kept and the string still ends with it.
        strFilter = strFilter & GetString2(45514)
        Return strFilter
    End Function
End Class
