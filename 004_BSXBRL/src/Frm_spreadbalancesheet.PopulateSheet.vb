' Fills a spreadsheet grid with report values, one cell for each pairing of a row header with a
' column header. PopulateSheet picks a period year and loads a report data set from the remote
' server. For each cell it then reads row and column labels from _cellValues, builds a key, looks
' the key up in the report table and writes the result to the sheet. It also sets underline from
' LookupYearCode, sets colour from LookupData and records the value in SavedValues.
' LoadLookupTable fills _equityTable, which LookupYearCode and LookupDescription query by code and
' year, so it must run before them for those lookups to find rows. ColumnLetter turns a numeric
' index into the column text used in every cell address.
Imports System.Reflection

Partial Public Class Frm_spreadbalancesheet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ReportMode selects one of two modes. Detail mode aligns each cell and saves every value.
    ''' Total mode highlights before reading the value and saves only keys not yet present. With any
    ''' other ReportMode the loops still run but no cell is touched. All setup and both loops sit in
    ''' one Try, so a failed fetch closes the wait form and shows the connection status error.
    ''' </summary>
    Private Sub PopulateSheet()
        ' waitForm starts as Nothing so the outer Catch can tell whether the form was created
        ' before the failure.
        Dim waitForm As frm_wait = Nothing
        Try
            ' PeriodYear is chosen in order. If YearMode matches the constant, Original is used
            ' whatever cmb_year shows. Otherwise the upper-cased cmb_year text is compared to two
            ' fixed strings, picking Original or Current. If nothing matches, PeriodYear keeps the
            ' value it had before this call.
            If YearMode = AppHelpers.EnumLookup.GetInt(317804) Then
                PeriodYear = AppHelpers.CodeConverter.ToInteger(AppHelpers.AppSettings.Original)
            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.UpperCaseConverter.ToUpper(AppHelpers.ComboSelection.GetText(cmb_year)), AppHelpers.ManifestDataHolder.GetString2(128871), AppHelpers.EnumLookup.GetInt(317808) <> 0) = 0 Then
                PeriodYear = AppHelpers.CodeConverter.ToInteger(AppHelpers.AppSettings.Original)
            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.UpperCaseConverter.ToUpper(AppHelpers.ComboSelection.GetText(cmb_year)), AppHelpers.ManifestDataHolder.GetString2(128896), AppHelpers.EnumLookup.GetInt(317812) <> 0) = 0 Then
                PeriodYear = AppHelpers.CodeConverter.ToInteger(AppHelpers.AppSettings.Current)
            End If

            ' The wait form is shown before the remote calls. It is closed after the grid is
            ' filled, or in the Catch if anything fails.
            waitForm = New frm_wait()
            AppHelpers.FormShower.Show(waitForm)
            AppHelpers.PendingEventsProcessor.Run()

            ' ReportData is reassigned before the fetch and GetDataSet fills it. Every cell lookup
            ' below reads the table named by the same string that GetDataSet receives as its last
            ' argument.
            ReportData = AppHelpers.DataSetFactory.Create()
            ' InitialiseConn runs on AppSettings.Connection before GetDataSet uses that same
            ' connection; its filter argument combines the connection string with the company id.
            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.CompanyId, AppHelpers.ManifestDataHolder.GetString2(45517)), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(317816))
            ' The request filter pairs SessionKey with PeriodYear, so the year chosen above
            ' decides which rows reach ReportData.
            _remoteServer.GetDataSet(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(441017), AppHelpers.SessionState.ToStr(SessionKey), AppHelpers.ManifestDataHolder.GetString2(19918), AppHelpers.IndexBoxer.ToText(PeriodYear)), AppHelpers.AppSettings.ConnectionStatus, ReportData, AppHelpers.ManifestDataHolder.GetString2(12130))

            ' Every cell address below is ColumnLetter of the value read from the row entry,
            ' joined with the value read from the column entry. The row header therefore supplies
            ' the sheet column and the column header the rest of the address.
            For Each rowItem As Object In RowHeaders
                For Each columnItem As Object In ColumnHeaders
                    ' Each cell has its own Try with an empty Catch. An exception skips only the
                    ' rest of that cell's work, and the loops continue with the next pairing.
                    Try
                        Dim cellValue As String
                        Dim labelColumn As Integer
                        Dim labelRow As Integer
                        Dim rowLabel As String
                        Dim columnLabel As String
                        Dim cellKey As String
                        Dim memberCode As String
                        Dim prefCode As String
                        Dim footNote As String
                        Dim highlightColor As Object
                        ' A header item that is not a DictionaryEntry throws at this cast, and
                        ' that cell is skipped by the per-cell Catch.
                        Dim rowEntry As DictionaryEntry = CType(rowItem, DictionaryEntry)
                        Dim colEntry As DictionaryEntry = CType(columnItem, DictionaryEntry)

                        ' Detail mode works in this order: find both labels, decorate the column
                        ' label, read the value, align and write the cell, set underline and
                        ' colour, then save the value under cellKey.
                        If ReportMode = AppHelpers.EnumLookup.GetConstant(317820) Then
                            cellValue = ""
                            labelColumn = AppHelpers.EnumLookup.GetInt(317828)
                            labelRow = AppHelpers.EnumLookup.GetInt(317832)

                            ' The first candidate row label is the _cellValues entry in the row
                            ' entry's column at row EndColumn. The first candidate column label is
                            ' the entry in column StartColumn at the column entry's row. Either
                            ' may be empty, which the searches below handle.
                            rowLabel = AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(_cellValues, AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(AppHelpers.IntConverter.ToInteger(AppHelpers.DictionaryEntryReader.Read(rowEntry))), AppHelpers.TextConverter.Normalize(EndColumn))))
                            columnLabel = AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(_cellValues, AppHelpers.StringJoiner2.Join(ColumnLetter(AppHelpers.CodeConverter.ToInteger(AppHelpers.TextConverter.Normalize(StartColumn))), AppHelpers.DictionaryEntryReader.Read(colEntry))))

                            ' The column search starts at StartColumn. Its end bound is taken
                            ' once, on entry, from the value labelColumn was given just above, and
                            ' its step is a constant. Each pass first exits if columnLabel is
                            ' already non-empty and only then reads the next candidate. A label
                            ' read on the final pass is kept without being tested.
                            For labelColumn = AppHelpers.CodeConverter.ToInteger(StartColumn) To -If(CLng(If(labelColumn = AppHelpers.EnumLookup.GetInt(317836), 1, 0)) > (CLng(AppHelpers.EnumLookup.GetInt(317840)) And &HFFFFFFFFL), 1, 0) Step AppHelpers.EnumLookup.GetInt(317848)
                                If AppHelpers.StringComparer.CompareString(columnLabel, "", AppHelpers.EnumLookup.GetInt(317844) <> 0) <> 0 Then
                                    Exit For
                                End If
                                ' Reads column labelColumn at the column entry's row. The first
                                ' pass re-reads StartColumn, which the initial value already held.
                                columnLabel = AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(_cellValues, AppHelpers.StringJoiner2.Join(ColumnLetter(AppHelpers.CodeConverter.ToInteger(AppHelpers.IndexBoxer.ToText(labelColumn))), AppHelpers.DictionaryEntryReader.Read(colEntry))))
                            Next

                            ' The row label search works the same way, starting at EndColumn. The
                            ' column part of the address stays fixed to the row entry while only
                            ' the row number changes.
                            For labelRow = AppHelpers.CodeConverter.ToInteger(EndColumn) To -If(CLng(If(labelRow = AppHelpers.EnumLookup.GetInt(317852), 1, 0)) > (CLng(AppHelpers.EnumLookup.GetInt(317856)) And &HFFFFFFFFL), 1, 0) Step AppHelpers.EnumLookup.GetInt(317864)
                                If AppHelpers.StringComparer.CompareString(rowLabel, "", AppHelpers.EnumLookup.GetInt(317860) <> 0) <> 0 Then
                                    Exit For
                                End If
                                rowLabel = AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(_cellValues, AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(AppHelpers.IntConverter.ToInteger(AppHelpers.DictionaryEntryReader.Read(rowEntry))), AppHelpers.IndexBoxer.ToText(labelRow))))
                            Next

                            ' The column label is decorated before keying. With UseMemberFilter it
                            ' becomes the label, a separator, the cmb_memb text, the separator
                            ' again and the cmb_EqPref text. Otherwise, if either type flag is
                            ' set, the separator and the selected cmb_TypMembers ItemData entry
                            ' are appended. Or evaluates both flags.
                            If UseMemberFilter Then
                                ' The array size and each slot index come from constants, so those
                                ' constants decide where each part lands in the joined label.
                                Dim labelParts As String() = New String(AppHelpers.EnumLookup.GetInt(317868) - 1) {}
                                labelParts(AppHelpers.EnumLookup.GetInt(317872)) = columnLabel
                                labelParts(AppHelpers.EnumLookup.GetInt(317876)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                                labelParts(AppHelpers.EnumLookup.GetInt(317880)) = AppHelpers.ComboSelection.GetText(cmb_memb)
                                labelParts(AppHelpers.EnumLookup.GetInt(317884)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                                labelParts(AppHelpers.EnumLookup.GetInt(317888)) = AppHelpers.ComboSelection.GetText(cmb_EqPref)
                                columnLabel = AppHelpers.ArrayJoiner.JoinValues(labelParts)
                            ElseIf TypeFilterEnabled Or MemberTypeEnabled Then
                                columnLabel = AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner.Concat(AppHelpers.FilterBuilder.BuildFilter(columnLabel, AppHelpers.ManifestDataHolder.GetString2(12799)), AppHelpers.IndexedItemReader.GetItem(cmb_TypMembers.ItemData, AppHelpers.ComboSelectedIndexReader.GetSelectedIndex(cmb_TypMembers))))
                            End If

                            ' cellKey is the column label then the row label, each cleaned and
                            ' normalised. The total branch builds its key in the opposite order
                            ' and without Normalize, so the two modes address different keys in
                            ' the report table and in SavedValues.
                            cellKey = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.TextConverter.Normalize(AppHelpers.SessionState.Clean(columnLabel)), AppHelpers.TextConverter.Normalize(AppHelpers.SessionState.Clean(rowLabel)))

                            ' The key is tested against the report table in three ways. If more
                            ' rows match than the first constant, a named column is summed over
                            ' them. If the match count equals the second constant, one field is
                            ' read from the row at a constant index. Otherwise cellValue stays
                            ' empty. The filter and Select are rebuilt in each test, so one cell
                            ' can query the table up to three times.
                            If AppHelpers.RowSelector2.[Select](AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ReportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(441593), AppHelpers.SessionState.ToText(cellKey), AppHelpers.ManifestDataHolder.GetString2(235902))).Length > AppHelpers.EnumLookup.GetInt(317892) Then
                                cellValue = AppHelpers.SessionState.Clean(AppHelpers.ColumnSumCalculator.ComputeSum(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ReportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.ManifestDataHolder.GetString2(441622), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(441593), AppHelpers.SessionState.ToText(cellKey), AppHelpers.ManifestDataHolder.GetString2(235902))))
                            ElseIf AppHelpers.RowSelector2.[Select](AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ReportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(441593), AppHelpers.SessionState.ToText(cellKey), AppHelpers.ManifestDataHolder.GetString2(235902))).Length = AppHelpers.EnumLookup.GetInt(317896) Then
                                cellValue = AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.[Select](AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ReportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(441593), AppHelpers.SessionState.ToText(cellKey), AppHelpers.ManifestDataHolder.GetString2(235902)))(AppHelpers.EnumLookup.GetInt(317900)), AppHelpers.ManifestDataHolder.GetString2(21383)))
                            End If

                            ' Only the detail branch sets horizontal alignment. The total branch
                            ' writes its value to the same kind of address without it.
                            AppHelpers.HorizontalAlignmentSetter.SetAlignment(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(AppHelpers.IntConverter.ToInteger(AppHelpers.DictionaryEntryReader.Read(rowEntry))), AppHelpers.KeyConverter.ToKey(AppHelpers.DictionaryEntryReader.Read(colEntry))), Missing.Value), CType(AppHelpers.EnumLookup.GetInt(317904), OWC11.XlHAlign))
                            ' Normalize is applied only at this write; cellKey and SavedValues
                            ' hold cellValue as it was read.
                            AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(AppHelpers.IntConverter.ToInteger(AppHelpers.DictionaryEntryReader.Read(rowEntry))), AppHelpers.KeyConverter.ToKey(AppHelpers.DictionaryEntryReader.Read(colEntry))), Missing.Value), Missing.Value, AppHelpers.TextConverter.Normalize(cellValue))

                            ' The underline pass runs only while cmb_TypMembers is disabled. The
                            ' footnote text built from the cell is passed to LookupYearCode: an
                            ' empty result removes the underline and any other result applies it.
                            ' The pass has its own empty Catch, so a formatting failure does not
                            ' skip the colour check or the SavedValues entry that follow.
                            Try
                                If Not AppHelpers.ControlStateChecker.IsEnabled(cmb_TypMembers) Then
                                    footNote = BuildFootNoteText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(AppHelpers.IntConverter.ToInteger(AppHelpers.DictionaryEntryReader.Read(rowEntry))), AppHelpers.KeyConverter.ToKey(AppHelpers.DictionaryEntryReader.Read(colEntry))), Missing.Value))
                                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(LookupYearCode(footNote)), "", AppHelpers.EnumLookup.GetInt(317908) <> 0) = 0 Then
                                        RemoveUnderline(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(AppHelpers.IntConverter.ToInteger(AppHelpers.DictionaryEntryReader.Read(rowEntry))), AppHelpers.KeyConverter.ToKey(AppHelpers.DictionaryEntryReader.Read(colEntry))), Missing.Value))
                                    Else
                                        ApplyUnderline(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(AppHelpers.IntConverter.ToInteger(AppHelpers.DictionaryEntryReader.Read(rowEntry))), AppHelpers.KeyConverter.ToKey(AppHelpers.DictionaryEntryReader.Read(colEntry))), Missing.Value))
                                    End If
                                End If
                            Catch ex As Exception
                            End Try

                            ' Both codes are reset for each cell, so values from the previous
                            ' pairing cannot reach the lookup filter.
                            memberCode = ""
                            prefCode = ""
                            ' With LayoutMode 0, the prefix code is the row label up to a marker's
                            ' position minus a constant, and the member code is the column label
                            ' from a fixed offset. Any other LayoutMode swaps which label supplies
                            ' each code.
                            If LayoutMode = 0 Then
                                prefCode = AppHelpers.SubstringExtractor.Extract(rowLabel, AppHelpers.EnumLookup.GetInt(317912), AppHelpers.IndexFinder.IndexOf(rowLabel, AppHelpers.ManifestDataHolder.GetString2(26361)) - AppHelpers.EnumLookup.GetInt(317916))
                                memberCode = AppHelpers.StringSlicer.Substring(columnLabel, AppHelpers.EnumLookup.GetInt(317920))
                                ' The member code is cut at the first separator. In this layout
                                ' that drops the suffix the decoration above appended to the
                                ' column label.
                                If AppHelpers.StringMatcher.Contains(memberCode, AppHelpers.ManifestDataHolder.GetString2(12799)) Then
                                    memberCode = AppHelpers.SubstringExtractor.Extract(memberCode, AppHelpers.EnumLookup.GetInt(317924), AppHelpers.IndexFinder.IndexOf(memberCode, AppHelpers.ManifestDataHolder.GetString2(12799)))
                                End If
                            Else
                                memberCode = AppHelpers.TextConverter.Normalize(rowLabel)
                                prefCode = AppHelpers.SubstringExtractor.Extract(columnLabel, AppHelpers.EnumLookup.GetInt(317928), AppHelpers.IndexFinder.IndexOf(columnLabel, AppHelpers.ManifestDataHolder.GetString2(26361)) - AppHelpers.EnumLookup.GetInt(317932))
                                memberCode = AppHelpers.StringSlicer.Substring(rowLabel, AppHelpers.EnumLookup.GetInt(317936))
                                If AppHelpers.StringMatcher.Contains(memberCode, AppHelpers.ManifestDataHolder.GetString2(12799)) Then
                                    memberCode = AppHelpers.SubstringExtractor.Extract(memberCode, AppHelpers.EnumLookup.GetInt(317940), AppHelpers.IndexFinder.IndexOf(memberCode, AppHelpers.ManifestDataHolder.GetString2(12799)))
                                End If
                            End If

                            ' Highlighting is checked only while _hasChanges is false. The filter
                            ' places fixed strings around memberCode and prefCode in slot order.
                            ' If more rows than the threshold constant match in the LookupData
                            ' table, the cell's interior is coloured.
                            If Not _hasChanges Then
                                Dim lookupTable As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(LookupData), AppHelpers.ManifestDataHolder.GetString2(441647))
                                Dim filterParts As String() = New String(AppHelpers.EnumLookup.GetInt(317944) - 1) {}
                                filterParts(AppHelpers.EnumLookup.GetInt(317948)) = AppHelpers.ManifestDataHolder.GetString2(441670)
                                filterParts(AppHelpers.EnumLookup.GetInt(317952)) = AppHelpers.SessionState.ToText(memberCode)
                                filterParts(AppHelpers.EnumLookup.GetInt(317956)) = AppHelpers.ManifestDataHolder.GetString2(377651)
                                filterParts(AppHelpers.EnumLookup.GetInt(317960)) = AppHelpers.SessionState.ToText(prefCode)
                                filterParts(AppHelpers.EnumLookup.GetInt(317964)) = AppHelpers.ManifestDataHolder.GetString2(12688)
                                If AppHelpers.RowSelector2.[Select](lookupTable, AppHelpers.ArrayJoiner.JoinValues(filterParts)).Length > AppHelpers.EnumLookup.GetInt(317968) Then
                                    ' A failure while colouring is swallowed here, so the value is
                                    ' still saved below.
                                    Try
                                        Dim cellInterior As OWC11.Interior = AppHelpers.InteriorGetter.GetInterior(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(AppHelpers.IntConverter.ToInteger(AppHelpers.DictionaryEntryReader.Read(rowEntry))), AppHelpers.KeyConverter.ToKey(AppHelpers.DictionaryEntryReader.Read(colEntry))), Missing.Value))
                                        highlightColor = AppHelpers.ManifestDataHolder.GetString2(441707)
                                        AppHelpers.InteriorStyleSetter.SetColor(cellInterior, highlightColor)
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If

                            ' Detail mode adds under cellKey without first checking SavedValues;
                            ' the total branch checks for an existing entry first.
                            AppHelpers.HashAdder.AddEntry(SavedValues, cellKey, cellValue)

                        ElseIf ReportMode = AppHelpers.EnumLookup.GetConstant(317972) Then
                            ' Total mode runs the same label search, decoration and highlight test
                            ' as detail mode, in a different order. It highlights before reading
                            ' the value, writes the value without alignment, and adds to
                            ' SavedValues only keys not already present.
                            Dim totalValue As String = ""
                            ' These starting values matter because each loop's end bound is
                            ' computed from the variable's value before the loop starts.
                            Dim totalColumn As Integer = AppHelpers.EnumLookup.GetInt(317980)
                            Dim totalRow As Integer = AppHelpers.EnumLookup.GetInt(317984)
                            ' Candidate labels start at the same cells as in the detail branch.
                            Dim totalRowLabel As String = AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(_cellValues, AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(AppHelpers.IntConverter.ToInteger(AppHelpers.DictionaryEntryReader.Read(rowEntry))), AppHelpers.TextConverter.Normalize(EndColumn))))
                            Dim totalColumnLabel As String = AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(_cellValues, AppHelpers.StringJoiner2.Join(ColumnLetter(AppHelpers.CodeConverter.ToInteger(AppHelpers.TextConverter.Normalize(StartColumn))), AppHelpers.DictionaryEntryReader.Read(colEntry))))
                            Dim totalKey As String
                            Dim totalMemberCode As String
                            Dim totalPrefCode As String

                            ' The column search follows the same logic as the detail branch, with
                            ' its own constants.
                            For totalColumn = AppHelpers.CodeConverter.ToInteger(StartColumn) To -If(CLng(If(totalColumn = AppHelpers.EnumLookup.GetInt(317988), 1, 0)) > (CLng(AppHelpers.EnumLookup.GetInt(317992)) And &HFFFFFFFFL), 1, 0) Step AppHelpers.EnumLookup.GetInt(318000)
                                If AppHelpers.StringComparer.CompareString(totalColumnLabel, "", AppHelpers.EnumLookup.GetInt(317996) <> 0) <> 0 Then
                                    Exit For
                                End If
                                totalColumnLabel = AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(_cellValues, AppHelpers.StringJoiner2.Join(ColumnLetter(AppHelpers.CodeConverter.ToInteger(AppHelpers.IndexBoxer.ToText(totalColumn))), AppHelpers.DictionaryEntryReader.Read(colEntry))))
                            Next

                            ' Same row-label walk as in the detail branch. The end value is
                            ' fixed on entry and is always 0 or -1.
                            For totalRow = AppHelpers.CodeConverter.ToInteger(EndColumn) To -If(CLng(If(totalRow = AppHelpers.EnumLookup.GetInt(318028), 1, 0)) > (CLng(AppHelpers.EnumLookup.GetInt(318032)) And &HFFFFFFFFL), 1, 0) Step AppHelpers.EnumLookup.GetInt(318040)
                                If AppHelpers.StringComparer.CompareString(totalRowLabel, "", AppHelpers.EnumLookup.GetInt(318036) <> 0) <> 0 Then
                                    Exit For
                                End If
                                totalRowLabel = AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(_cellValues, AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(AppHelpers.IntConverter.ToInteger(AppHelpers.DictionaryEntryReader.Read(rowEntry))), AppHelpers.IndexBoxer.ToText(totalRow))))
                            Next

                            ' Here the filter decoration is applied to the row label after
                            ' the row search. In the detail branch it is applied to the
                            ' column label after both searches.
                            If UseMemberFilter Then
                                Dim labelParts As String() = New String(AppHelpers.EnumLookup.GetInt(318004) - 1) {}
                                labelParts(AppHelpers.EnumLookup.GetInt(318008)) = totalRowLabel
                                labelParts(AppHelpers.EnumLookup.GetInt(318012)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                                labelParts(AppHelpers.EnumLookup.GetInt(318016)) = AppHelpers.ComboSelection.GetText(cmb_memb)
                                labelParts(AppHelpers.EnumLookup.GetInt(318020)) = AppHelpers.ManifestDataHolder.GetString2(12799)
                                labelParts(AppHelpers.EnumLookup.GetInt(318024)) = AppHelpers.ComboSelection.GetText(cmb_EqPref)
                                totalRowLabel = AppHelpers.ArrayJoiner.JoinValues(labelParts)
                            ElseIf TypeFilterEnabled Or MemberTypeEnabled Then
                                totalRowLabel = AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner.Concat(AppHelpers.FilterBuilder.BuildFilter(totalRowLabel, AppHelpers.ManifestDataHolder.GetString2(12799)), AppHelpers.IndexedItemReader.GetItem(cmb_TypMembers.ItemData, AppHelpers.ComboSelectedIndexReader.GetSelectedIndex(cmb_TypMembers))))
                            End If

                            ' totalKey is the row label then the column label, both cleaned but
                            ' not normalised.
                            totalKey = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.SessionState.Clean(totalRowLabel), AppHelpers.SessionState.Clean(totalColumnLabel))

                            totalMemberCode = ""
                            totalPrefCode = ""
                            ' With LayoutMode 0, the prefix comes from the decorated row label and
                            ' the member code from the undecorated column label. In the other
                            ' layout the member code comes from the decorated row label, and the
                            ' separator cut below strips the appended suffix.
                            If LayoutMode = 0 Then
                                totalPrefCode = AppHelpers.SubstringExtractor.Extract(totalRowLabel, AppHelpers.EnumLookup.GetInt(318044), AppHelpers.IndexFinder.IndexOf(totalRowLabel, AppHelpers.ManifestDataHolder.GetString2(26361)) - AppHelpers.EnumLookup.GetInt(318048))
                                totalMemberCode = AppHelpers.StringSlicer.Substring(totalColumnLabel, AppHelpers.EnumLookup.GetInt(318052))
                                If AppHelpers.StringMatcher.Contains(totalMemberCode, AppHelpers.ManifestDataHolder.GetString2(12799)) Then
                                    totalMemberCode = AppHelpers.SubstringExtractor.Extract(totalMemberCode, AppHelpers.EnumLookup.GetInt(318056), AppHelpers.IndexFinder.IndexOf(totalMemberCode, AppHelpers.ManifestDataHolder.GetString2(12799)))
                                End If
                            Else
                                totalMemberCode = AppHelpers.TextConverter.Normalize(totalRowLabel)
                                totalPrefCode = AppHelpers.SubstringExtractor.Extract(totalColumnLabel, AppHelpers.EnumLookup.GetInt(318060), AppHelpers.IndexFinder.IndexOf(totalColumnLabel, AppHelpers.ManifestDataHolder.GetString2(26361)) - AppHelpers.EnumLookup.GetInt(318064))
                                totalMemberCode = AppHelpers.StringSlicer.Substring(totalRowLabel, AppHelpers.EnumLookup.GetInt(318068))
                                If AppHelpers.StringMatcher.Contains(totalMemberCode, AppHelpers.ManifestDataHolder.GetString2(12799)) Then
                                    totalMemberCode = AppHelpers.SubstringExtractor.Extract(totalMemberCode, AppHelpers.EnumLookup.GetInt(318072), AppHelpers.IndexFinder.IndexOf(totalMemberCode, AppHelpers.ManifestDataHolder.GetString2(12799)))
                                End If
                            End If

                            ' The highlight test is the same as in detail mode but runs before the
                            ' value lookup.
                            If Not _hasChanges Then
                                Dim lookupTable As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(LookupData), AppHelpers.ManifestDataHolder.GetString2(441647))
                                Dim filterParts As String() = New String(AppHelpers.EnumLookup.GetInt(318076) - 1) {}
                                filterParts(AppHelpers.EnumLookup.GetInt(318080)) = AppHelpers.ManifestDataHolder.GetString2(441670)
                                filterParts(AppHelpers.EnumLookup.GetInt(318084)) = AppHelpers.SessionState.ToText(totalMemberCode)
                                filterParts(AppHelpers.EnumLookup.GetInt(318088)) = AppHelpers.ManifestDataHolder.GetString2(377651)
                                filterParts(AppHelpers.EnumLookup.GetInt(318092)) = AppHelpers.SessionState.ToText(totalPrefCode)
                                filterParts(AppHelpers.EnumLookup.GetInt(318096)) = AppHelpers.ManifestDataHolder.GetString2(12688)
                                If AppHelpers.RowSelector2.[Select](lookupTable, AppHelpers.ArrayJoiner.JoinValues(filterParts)).Length > AppHelpers.EnumLookup.GetInt(318100) Then
                                    Try
                                        Dim cellInterior As OWC11.Interior = AppHelpers.InteriorGetter.GetInterior(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(AppHelpers.IntConverter.ToInteger(AppHelpers.DictionaryEntryReader.Read(rowEntry))), AppHelpers.KeyConverter.ToKey(AppHelpers.DictionaryEntryReader.Read(colEntry))), Missing.Value))
                                        highlightColor = AppHelpers.ManifestDataHolder.GetString2(441707)
                                        AppHelpers.InteriorStyleSetter.SetColor(cellInterior, highlightColor)
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If

                            ' The same three-way match as in detail mode, keyed by totalKey; if
                            ' neither count test passes, totalValue stays empty.
                            If AppHelpers.RowSelector2.[Select](AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ReportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(441593), AppHelpers.SessionState.ToText(totalKey), AppHelpers.ManifestDataHolder.GetString2(235902))).Length > AppHelpers.EnumLookup.GetInt(318104) Then
                                totalValue = AppHelpers.SessionState.Clean(AppHelpers.ColumnSumCalculator.ComputeSum(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ReportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.ManifestDataHolder.GetString2(441622), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(441593), AppHelpers.SessionState.ToText(totalKey), AppHelpers.ManifestDataHolder.GetString2(235902))))
                            ElseIf AppHelpers.RowSelector2.[Select](AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ReportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(441593), AppHelpers.SessionState.ToText(totalKey), AppHelpers.ManifestDataHolder.GetString2(235902))).Length = AppHelpers.EnumLookup.GetInt(318108) Then
                                totalValue = AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.[Select](AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(ReportData), AppHelpers.ManifestDataHolder.GetString2(12130)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(441593), AppHelpers.SessionState.ToText(totalKey), AppHelpers.ManifestDataHolder.GetString2(235902)))(AppHelpers.EnumLookup.GetInt(318112)), AppHelpers.ManifestDataHolder.GetString2(21383)))
                            End If

                            ' The value is written here without setting alignment.
                            AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(AppHelpers.IntConverter.ToInteger(AppHelpers.DictionaryEntryReader.Read(rowEntry))), AppHelpers.KeyConverter.ToKey(AppHelpers.DictionaryEntryReader.Read(colEntry))), Missing.Value), Missing.Value, AppHelpers.TextConverter.Normalize(totalValue))

                            ' The same underline pass as in detail mode, guarded by its own empty
                            ' Catch.
                            Try
                                If Not AppHelpers.ControlStateChecker.IsEnabled(cmb_TypMembers) Then
                                    Dim totalFootNote As String = BuildFootNoteText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(AppHelpers.IntConverter.ToInteger(AppHelpers.DictionaryEntryReader.Read(rowEntry))), AppHelpers.KeyConverter.ToKey(AppHelpers.DictionaryEntryReader.Read(colEntry))), Missing.Value))
                                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(LookupYearCode(totalFootNote)), "", AppHelpers.EnumLookup.GetInt(318116) <> 0) = 0 Then
                                        RemoveUnderline(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(AppHelpers.IntConverter.ToInteger(AppHelpers.DictionaryEntryReader.Read(rowEntry))), AppHelpers.KeyConverter.ToKey(AppHelpers.DictionaryEntryReader.Read(colEntry))), Missing.Value))
                                    Else
                                        ApplyUnderline(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(AppHelpers.IntConverter.ToInteger(AppHelpers.DictionaryEntryReader.Read(rowEntry))), AppHelpers.KeyConverter.ToKey(AppHelpers.DictionaryEntryReader.Read(colEntry))), Missing.Value))
                                    End If
                                End If
                            Catch ex As Exception
                            End Try

                            ' Only the first value written for a totalKey is kept in SavedValues.
                            ' Later cells that map to the same key still update the sheet but
                            ' leave the saved entry unchanged.
                            If AppHelpers.HashLookup.GetValue(SavedValues, totalKey) Is Nothing Then
                                AppHelpers.HashAdder.AddEntry(SavedValues, totalKey, totalValue)
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                Next
            Next

            ' On success the wait form is closed here; the Catch closes it only if it had been
            ' created.
            AppHelpers.FormCloser.Close(waitForm)
        Catch ex As Exception
            If waitForm IsNot Nothing Then
                AppHelpers.FormCloser.Close(waitForm)
            End If
            ' The message shown comes from AppSettings.ConnectionStatus, not from the caught
            ' exception.
            AppHelpers.SessionState.ShowError(AppHelpers.AppSettings.ConnectionStatus)
        End Try
    End Sub

    ''' <summary>
    ''' Fetches a table as a compressed byte array and decompresses it into _equityTable, with a
    ''' codec mode taken from a constant. Any failure is swallowed and _equityTable keeps its
    ''' previous value, so later lookups run against whatever it held before.
    ''' </summary>
    Private Sub LoadLookupTable()
        Try
            Dim compressed As Byte() = _remoteServer.GetDataTableNew(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(42161), AppHelpers.AppSettings.ConnectionStatus)
            Dim codecMode As Integer = AppHelpers.EnumLookup.GetInt(318124)
            Me._equityTable = WebControlCS.DataSetCodec.DecompressDataTable(compressed, codecMode)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns one field of the _equityTable row that matches code and a year. It returns an empty
    ''' string when no row matches or when any step throws.
    ''' </summary>
    Private Function LookupYearCode(ByVal code As String) As String
        Dim result As String
        Try
            Dim yearValue As Integer = AppHelpers.EnumLookup.GetInt(318128)
            ' The default year follows cmb_year: a match with the fixed string picks
            ' AppSettings.Original and anything else picks Current. Each setting is formatted,
            ' rounded and truncated to an Integer.
            If AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetText(cmb_year), AppHelpers.ManifestDataHolder.GetString2(25800), AppHelpers.EnumLookup.GetInt(318132) <> 0) = 0 Then
                yearValue = CInt(Fix(AppHelpers.IntegerConverter.Round(AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Original))))
            Else
                yearValue = CInt(Fix(AppHelpers.IntegerConverter.Round(AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Current))))
            End If

            ' The code text then overrides the combo choice. Original is tested first, so a code
            ' containing both setting texts gets the Original year.
            If AppHelpers.StringMatcher.Contains(code, AppHelpers.AppSettings.Original) Then
                yearValue = CInt(Fix(AppHelpers.IntegerConverter.Round(AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Original))))
            ElseIf AppHelpers.StringMatcher.Contains(code, AppHelpers.AppSettings.Current) Then
                yearValue = CInt(Fix(AppHelpers.IntegerConverter.Round(AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Current))))
            End If

            ' The filter pairs code with yearValue. A field is read from the match at a constant
            ' index only when the match count exceeds another constant.
            Dim rows As DataRow() = AppHelpers.RowSelector2.[Select](_equityTable, AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToText(code), AppHelpers.ManifestDataHolder.GetString2(42244), AppHelpers.IndexBoxer.ToText(yearValue)))
            If rows.Length > AppHelpers.EnumLookup.GetInt(318136) Then
                result = AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(rows(AppHelpers.EnumLookup.GetInt(318140)), AppHelpers.ManifestDataHolder.GetString2(42269)))
            Else
                result = ""
            End If
        Catch ex As Exception
            result = ""
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Works like LookupYearCode except for three points. The year comes only from cmb_year, with
    ''' no override from the code text. The code is passed through ToStr instead of ToText. A
    ''' different field is returned, with an empty string again on no match or any exception.
    ''' </summary>
    Private Function LookupDescription(ByVal code As String) As String
        Dim result As String
        Try
            Dim yearValue As Integer = AppHelpers.EnumLookup.GetInt(318144)
            If AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetText(cmb_year), AppHelpers.ManifestDataHolder.GetString2(25800), AppHelpers.EnumLookup.GetInt(318148) <> 0) = 0 Then
                yearValue = CInt(Fix(AppHelpers.IntegerConverter.Round(AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Original))))
            Else
                yearValue = CInt(Fix(AppHelpers.IntegerConverter.Round(AppHelpers.NumberConverter.Format(AppHelpers.AppSettings.Current))))
            End If

            Dim rows As DataRow() = AppHelpers.RowSelector2.[Select](_equityTable, AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(code), AppHelpers.ManifestDataHolder.GetString2(42244), AppHelpers.IndexBoxer.ToText(yearValue)))
            If rows.Length > AppHelpers.EnumLookup.GetInt(318152) Then
                result = AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(rows(AppHelpers.EnumLookup.GetInt(318156)), AppHelpers.ManifestDataHolder.GetString2(42294)))
            Else
                result = ""
            End If
        Catch ex As Exception
            result = ""
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Maps an index to the column text used in cell addresses. The ranges are tested in order with
    ''' strict bounds on both ends, so an index equal to a bound falls through to a later range or
    ''' the final branch. Inside a range, the offset from that range's base plus a constant becomes
    ''' a letter, appended to that range's fixed prefix string.
    ''' </summary>
    Private Function ColumnLetter(ByVal index As Integer) As String
        Dim result As String
        If index > AppHelpers.EnumLookup.GetInt(318160) And index < AppHelpers.EnumLookup.GetInt(318164) Then
            Dim offset As Integer = index - AppHelpers.EnumLookup.GetInt(318168)
            result = AppHelpers.TextConverter.Normalize(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToChar(offset + AppHelpers.EnumLookup.GetInt(318172)))))
        ElseIf index > AppHelpers.EnumLookup.GetInt(318176) And index < AppHelpers.EnumLookup.GetInt(318180) Then
            Dim offset As Integer = index - AppHelpers.EnumLookup.GetInt(318184)
            result = AppHelpers.TextConverter.Normalize(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToChar(offset + AppHelpers.EnumLookup.GetInt(318188)))))
        ElseIf index > AppHelpers.EnumLookup.GetInt(318192) And index < AppHelpers.EnumLookup.GetInt(318196) Then
            Dim offset As Integer = index - AppHelpers.EnumLookup.GetInt(318200)
            result = AppHelpers.TextConverter.Normalize(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43513), AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToChar(offset + AppHelpers.EnumLookup.GetInt(318204)))))
        ElseIf index > AppHelpers.EnumLookup.GetInt(318208) And index < AppHelpers.EnumLookup.GetInt(318212) Then
            Dim offset As Integer = index - AppHelpers.EnumLookup.GetInt(318216)
            result = AppHelpers.TextConverter.Normalize(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(3179), AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToChar(offset + AppHelpers.EnumLookup.GetInt(318220)))))
        ElseIf index > AppHelpers.EnumLookup.GetInt(318224) And index < AppHelpers.EnumLookup.GetInt(318228) Then
            Dim offset As Integer = index - AppHelpers.EnumLookup.GetInt(318232)
            result = AppHelpers.TextConverter.Normalize(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43634), AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToChar(offset + AppHelpers.EnumLookup.GetInt(318236)))))
        ElseIf index > AppHelpers.EnumLookup.GetInt(318240) And index < AppHelpers.EnumLookup.GetInt(318244) Then
            Dim offset As Integer = index - AppHelpers.EnumLookup.GetInt(318248)
            result = AppHelpers.TextConverter.Normalize(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43682), AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToChar(offset + AppHelpers.EnumLookup.GetInt(318252)))))
        ElseIf index > AppHelpers.EnumLookup.GetInt(318256) And index < AppHelpers.EnumLookup.GetInt(318260) Then
            Dim offset As Integer = index - AppHelpers.EnumLookup.GetInt(318264)
            result = AppHelpers.TextConverter.Normalize(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44524), AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToChar(offset + AppHelpers.EnumLookup.GetInt(318268)))))
        ElseIf index > AppHelpers.EnumLookup.GetInt(318272) And index < AppHelpers.EnumLookup.GetInt(318276) Then
            Dim offset As Integer = index - AppHelpers.EnumLookup.GetInt(318280)
            result = AppHelpers.TextConverter.Normalize(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44527), AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToChar(offset + AppHelpers.EnumLookup.GetInt(318284)))))
        ElseIf index > AppHelpers.EnumLookup.GetInt(318288) And index < AppHelpers.EnumLookup.GetInt(318292) Then
            Dim offset As Integer = index - AppHelpers.EnumLookup.GetInt(318296)
            result = AppHelpers.TextConverter.Normalize(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(3176), AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToChar(offset + AppHelpers.EnumLookup.GetInt(318300)))))
        ElseIf index > AppHelpers.EnumLookup.GetInt(318304) And index < AppHelpers.EnumLookup.GetInt(318308) Then
            Dim offset As Integer = index - AppHelpers.EnumLookup.GetInt(318312)
            result = AppHelpers.TextConverter.Normalize(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44530), AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToChar(offset + AppHelpers.EnumLookup.GetInt(318316)))))
        ElseIf index > AppHelpers.EnumLookup.GetInt(318320) And index < AppHelpers.EnumLookup.GetInt(318324) Then
            Dim offset As Integer = index - AppHelpers.EnumLookup.GetInt(318328)
            result = AppHelpers.TextConverter.Normalize(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44533), AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToChar(offset + AppHelpers.EnumLookup.GetInt(318332)))))
        ElseIf index > AppHelpers.EnumLookup.GetInt(318336) And index < AppHelpers.EnumLookup.GetInt(318340) Then
            Dim offset As Integer = index - AppHelpers.EnumLookup.GetInt(318344)
            result = AppHelpers.TextConverter.Normalize(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44536), AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToChar(offset + AppHelpers.EnumLookup.GetInt(318348)))))
        ElseIf index > AppHelpers.EnumLookup.GetInt(318352) And index < AppHelpers.EnumLookup.GetInt(318356) Then
            Dim offset As Integer = index - AppHelpers.EnumLookup.GetInt(318360)
            result = AppHelpers.TextConverter.Normalize(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44174), AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToChar(offset + AppHelpers.EnumLookup.GetInt(318364)))))
        ElseIf index > AppHelpers.EnumLookup.GetInt(318368) And index < AppHelpers.EnumLookup.GetInt(318372) Then
            Dim offset As Integer = index - AppHelpers.EnumLookup.GetInt(318376)
            result = AppHelpers.TextConverter.Normalize(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44539), AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToChar(offset + AppHelpers.EnumLookup.GetInt(318380)))))
        ElseIf index > AppHelpers.EnumLookup.GetInt(318384) And index < AppHelpers.EnumLookup.GetInt(318388) Then
            Dim offset As Integer = index - AppHelpers.EnumLookup.GetInt(318392)
            result = AppHelpers.TextConverter.Normalize(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44542), AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.ToChar(offset + AppHelpers.EnumLookup.GetInt(318396)))))
        Else
            ' An index in no range gets no prefix, only the single character from ToChar.
            Dim letter As Char = AppHelpers.ColumnIndexConverter.ToChar(index)
            result = AppHelpers.CharToString.Convert(letter)
        End If
        Return result
    End Function

End Class
