' Sends the edited cells of a worksheet-backed balance sheet to the server as OleDb commands when
' btn_save is clicked. SaveBalanceSheet first settles PeriodYear and may validate the worksheet.
' It then visits each pair of RowHeaders and ColumnHeaders entries, finds the nearest non-empty
' header labels for that cell in _cellValues, builds a Formula key from them and reads the cell's
' value from the worksheet in ExcelObj. That value is compared with the copy held in SavedValues.
' Commands go through _remoteServer only for cells that match the stored copy but are empty, or
' that differ from it and pass a row-count check against LookupData. SavedValues is updated before
' each save and put back when a value command fails, and AppSettings.SaveFlag is set after the
' loop.
Imports System.Data.OleDb
Imports System.Reflection

Partial Public Class Frm_spreadbalancesheet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does all its work in one pass. It picks PeriodYear, optionally validates, then reads each
    ''' r1/r2 cell, builds its key from the header labels and decides from SavedValues and
    ''' LookupData whether to send commands. Nothing is batched: each cell's commands run and are
    ''' checked before the next pair is read, so a slow or failing server is met once per changed
    ''' cell.
    ''' </summary>
    Private Sub SaveBalanceSheet(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_save.Click
        ' Starts from the low 8 bits of a ManifestKeyHolder value. Each value command below
        ' overwrites it the same way, with one key after success and another after failure. Only
        ' the outcome of the last value command run, or this starting value if none ran, decides
        ' the message shown after the loops.
        Dim IsLockedData As Boolean = (App.ManifestKeyHolder.GetInt(318708) And &HFF) <> 0
        ' The first test that holds sets PeriodYear: YearMode equal to a ManifestKeyHolder value,
        ' or the year combo text matching one of two ManifestDataHolder strings. The first two
        ' cases take AppSettings.Original and the third takes AppSettings.Current. When none
        ' holds, PeriodYear keeps whatever value it had before this click, and that is the value
        ' the commands below send.
        If YearMode = App.ManifestKeyHolder.GetInt(318712) Then
            PeriodYear = App.CodeConverter.ToInt(App.AppSettings.Original)
        ElseIf App.StringComparer.CompareString(App.UpperCaseConverter.ReadValue(App.ComboSelection.GetText(cmb_year)), App.ManifestDataHolder.GetString2(128871), App.ManifestKeyHolder.GetInt(318716) <> 0) = 0 Then
            PeriodYear = App.CodeConverter.ToInt(App.AppSettings.Original)
        ElseIf App.StringComparer.CompareString(App.UpperCaseConverter.ReadValue(App.ComboSelection.GetText(cmb_year)), App.ManifestDataHolder.GetString2(128896), App.ManifestKeyHolder.GetInt(318720) <> 0) = 0 Then
            PeriodYear = App.CodeConverter.ToInt(App.AppSettings.Current)
        End If
        ' Worksheet validation runs only when the normalised SessionKey equals one particular key.
        ' On failure the user sees a confirmation, ExcelObj is released through
        ' SpreadsheetRefresher, and the handler returns before any command object is made. This
        ' early return also skips the SaveFlag assignment at the end, which only the path through
        ' the Try block reaches.
        If App.StringComparer.CompareString(App.TextNormalizer.Normalize(SessionKey), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(29899)), App.ManifestKeyHolder.GetInt(318724) <> 0) = 0 Then
            If ValidateWorksheet() = False Then
                Dim l_DialogResult As DialogResult = App.MessageService.Confirm(App.ManifestDataHolder.GetString2(442953), App.ManifestDataHolder.GetString2(99458))
                App.SpreadsheetRefresher.Release(Me.ExcelObj)

                Return
            End If
        End If
        ' ReportData is replaced by a new DataSet on every save, before any cell is read.
        ReportData = App.DataSetFactory.Create()
        ' These two commands are created once here, but each branch below replaces them with fresh
        ' objects from CommandFactory before setting text and parameters, so parameters from one
        ' cell never carry over to the next.
        Dim updatecmd As OleDbCommand = App.CommandFactory.Create()
        Dim updatecmd1 As OleDbCommand = App.CommandFactory.Create()
        ' An exception from any cell read, lookup or command ends both loops, and the Catch logs
        ' it and calls ErrorHandler.Recover. Cells sent before the failure stay sent and keep
        ' their updated SavedValues entries. SaveFlag is assigned after End Try whether or not an
        ' exception occurred.
        Try
            Dim myEnumerator As IDictionaryEnumerator
            ' The outer loop runs over RowHeaders and the inner over ColumnHeaders, each item
            ' unwrapped to a DictionaryEntry. The Value of r1 goes through ColumnLetter to give a
            ' column letter, and the Value of r2 gives the row part of the address, so each r1/r2
            ' pair addresses one worksheet cell.
            myEnumerator = App.EnumeratorProvider.GetEnumerator(RowHeaders)
            While App.EnumeratorMoveNext.MoveNext(myEnumerator)
                Dim r1 As Object = App.ValueUnwrapper.GetObject(App.EnumeratorCurrent.Current(myEnumerator))
                Dim IsEqAva As IDictionaryEnumerator
                ' A new enumerator is taken on every outer pass, so the inner loop restarts from
                ' the first ColumnHeaders entry for each r1.
                IsEqAva = App.EnumeratorProvider.GetEnumerator(ColumnHeaders)
                While App.EnumeratorMoveNext.MoveNext(IsEqAva)
                    Dim r2 As Object = App.ValueUnwrapper.GetObject(App.EnumeratorCurrent.Current(IsEqAva))
                    Dim IsSubDt As Integer = App.StringComparer.CompareString(App.KeyConverter.ToKey(App.MemberInvoker2.InvokeSheetMember(r1, Nothing, App.ManifestDataHolder.GetString2(38209), New Object(App.ManifestKeyHolder.GetInt(318728) - 1) {}, Nothing, Nothing, Nothing)), App.ManifestDataHolder.GetString2(443022), App.ManifestKeyHolder.GetInt(318732) <> 0)
                    Dim Val As String
                    Dim xeq As Double
                    ' ReportMode picks one of two layouts. The first adds any member or type
                    ' suffix to ColVal and puts ColVal before RowVal in Formula. The second adds
                    ' the suffix to RowVal and puts RowVal first. If ReportMode matches neither
                    ' constant, the pair is passed over without reading the cell.
                    If ReportMode = App.ManifestKeyHolder.GetConstant(318736) Then
                        Val = ""
                        Dim xrw As Integer = App.ManifestKeyHolder.GetInt(318744)
                        Dim xcl As Integer = App.ManifestKeyHolder.GetInt(318748)
                        ' RowVal starts as the label stored in _cellValues at r1's column in the
                        ' row given by EndColumn. ColVal starts at column StartColumn in r2's row.
                        ' Both are header text looked up by address, not values read from the
                        ' worksheet.
                        Dim RowVal As String = App.StringConverter.ToText(App.HashLookup.GetValue(_cellValues, App.FilterBuilder.BuildFilter(ColumnLetter(App.IntConverter.ToInteger(App.DictionaryEntryReader.GetValue(DirectCast(r1, DictionaryEntry)))), App.TextConverter.Normalize(EndColumn))))
                        Dim ColVal As String = App.StringConverter.ToText(App.HashLookup.GetValue(_cellValues, App.StringJoiner2.Join(ColumnLetter(App.CodeConverter.ToInt(App.TextConverter.Normalize(StartColumn))), App.DictionaryEntryReader.GetValue(DirectCast(r2, DictionaryEntry)))))
                        ' While ColVal is empty, this loop moves xrw by the loop step and looks
                        ' again in r2's row. The emptiness test comes before each new lookup, so a
                        ' label found at StartColumn is kept as is. For example, if StartColumn
                        ' holds no label in r2's row and the next column reached holds 'Cash',
                        ' ColVal becomes 'Cash' and the following test exits. If no label turns up
                        ' before the bound, ColVal stays empty.
                        For xrw = App.CodeConverter.ToInt(StartColumn) To -If(CUInt(If(xrw = App.ManifestKeyHolder.GetInt(318752), 1, 0)) > CUInt(App.ManifestKeyHolder.GetInt(318756) And &HFFFFFFFFL), 1, 0) Step App.ManifestKeyHolder.GetInt(318764)
                            If App.StringComparer.CompareString(ColVal, "", App.ManifestKeyHolder.GetInt(318760) <> 0) <> 0 Then : Exit For : End If
                            ColVal = App.StringConverter.ToText(App.HashLookup.GetValue(_cellValues, App.StringJoiner2.Join(ColumnLetter(App.CodeConverter.ToInt(App.IndexBoxer.Box(xrw))), App.DictionaryEntryReader.GetValue(DirectCast(r2, DictionaryEntry)))))
                        Next
                        ' Same search for RowVal: r1's column stays fixed, and xcl moves from
                        ' EndColumn through the rows until _cellValues gives a non-empty label.
                        For xcl = App.CodeConverter.ToInt(EndColumn) To -If(CUInt(If(xcl = App.ManifestKeyHolder.GetInt(318768), 1, 0)) > CUInt(App.ManifestKeyHolder.GetInt(318772) And &HFFFFFFFFL), 1, 0) Step App.ManifestKeyHolder.GetInt(318780)
                            If App.StringComparer.CompareString(RowVal, "", App.ManifestKeyHolder.GetInt(318776) <> 0) <> 0 Then : Exit For : End If
                            RowVal = App.StringConverter.ToText(App.HashLookup.GetValue(_cellValues, App.FilterBuilder.BuildFilter(ColumnLetter(App.IntConverter.ToInteger(App.DictionaryEntryReader.GetValue(DirectCast(r1, DictionaryEntry)))), App.IndexBoxer.Box(xcl))))
                        Next
                        ' With UseMemberFilter, ColVal becomes five pieces joined by ArrayJoiner:
                        ' the label, a separator string, the text of cmb_memb, the same separator,
                        ' and the text of cmb_EqPref. Otherwise, if TypeFilterEnabled or
                        ' MemberTypeEnabled is set, the label gets the separator plus the ItemData
                        ' of the item selected in cmb_TypMembers. The LookupData branch below cuts
                        ' valfs and valct at this same separator, which strips a type suffix off
                        ' again.
                        If UseMemberFilter Then
                            Dim xar(App.ManifestKeyHolder.GetInt(318784) - 1) As String : xar(App.ManifestKeyHolder.GetInt(318788)) = ColVal : xar(App.ManifestKeyHolder.GetInt(318792)) = App.ManifestDataHolder.GetString2(12799) : xar(App.ManifestKeyHolder.GetInt(318796)) = App.ComboSelection.GetText(cmb_memb) : xar(App.ManifestKeyHolder.GetInt(318800)) = App.ManifestDataHolder.GetString2(12799) : xar(App.ManifestKeyHolder.GetInt(318804)) = App.ComboSelection.GetText(cmb_EqPref)
                            ColVal = App.ArrayJoiner.JoinValues(xar)
                        ElseIf TypeFilterEnabled Or MemberTypeEnabled Then
                            ColVal = App.StringConverter.ToText(App.StringJoiner.Concat(App.FilterBuilder.BuildFilter(ColVal, App.ManifestDataHolder.GetString2(12799)), App.IndexedItemReader.GetItemData(cmb_TypMembers.ItemData, App.ComboSelectedIndexReader.GetSelectedIndex(cmb_TypMembers))))
                        End If
                        ' Formula is the key for this cell: the cleaned ColVal and RowVal passed
                        ' to FilterBuilder.BuildFilter in that order. It indexes SavedValues and
                        ' goes as a parameter into every command for the cell. Two cells whose
                        ' labels and suffix resolve to the same text therefore share one key and
                        ' one stored value.
                        Dim Formula As String = App.FilterBuilder.BuildFilter(App.TextConverter.Normalize(App.SessionState.Clean(ColVal)), App.TextConverter.Normalize(App.SessionState.Clean(RowVal)))
                        ' The cell is read through ExcelObj's worksheet at the r1/r2 address, and
                        ' each GetRange call in this block reads it again. A Double or Decimal
                        ' value is turned into text in one of three ways below; any other value is
                        ' converted to a string directly.
                        If TypeOf App.RangeValueReader.GetRangeValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(ColumnLetter(App.IntConverter.ToInteger(App.DictionaryEntryReader.GetValue(DirectCast(r1, DictionaryEntry)))), App.KeyConverter.ToKey(App.DictionaryEntryReader.GetValue(DirectCast(r2, DictionaryEntry)))), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value)) Is Double Or TypeOf App.RangeValueReader.GetRangeValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(ColumnLetter(App.IntConverter.ToInteger(App.DictionaryEntryReader.GetValue(DirectCast(r1, DictionaryEntry)))), App.KeyConverter.ToKey(App.DictionaryEntryReader.GetValue(DirectCast(r2, DictionaryEntry)))), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value)) Is Decimal Then
                            ' For a numeric cell, empty text from RangeContentReader sets Val to
                            ' an empty string, which the branches below treat as a cleared cell.
                            If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeContentReader.GetRangeText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(ColumnLetter(App.IntConverter.ToInteger(App.DictionaryEntryReader.GetValue(DirectCast(r1, DictionaryEntry)))), App.KeyConverter.ToKey(App.DictionaryEntryReader.GetValue(DirectCast(r2, DictionaryEntry)))), App.ValueUnwrapper.GetObject(Missing.Value)))))), "", App.ManifestKeyHolder.GetInt(318808) <> 0) = 0 Then
                                Val = ""
                            ElseIf App.NumberConverter.Format(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeContentReader.GetRangeText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(ColumnLetter(App.IntConverter.ToInteger(App.DictionaryEntryReader.GetValue(DirectCast(r1, DictionaryEntry)))), App.KeyConverter.ToKey(App.DictionaryEntryReader.GetValue(DirectCast(r2, DictionaryEntry)))), App.ValueUnwrapper.GetObject(Missing.Value))))))) = App.ManifestKeyHolder.GetConstant(318812) Then
                                ' When the cell text, after NumberConverter.Format, equals a
                                ' ManifestKeyHolder constant, Val becomes a fixed
                                ' ManifestDataHolder string instead of the number.
                                Val = App.ManifestDataHolder.GetString2(45514)
                            Else
                                ' Otherwise the numeric value is converted to Double and formatted
                                ' with one fixed format string. Val then has the same textual form
                                ' on every save, so the comparison with SavedValues does not
                                ' depend on how the cell text looks.
                                xeq = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetRangeValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(ColumnLetter(App.IntConverter.ToInteger(App.DictionaryEntryReader.GetValue(DirectCast(r1, DictionaryEntry)))), App.KeyConverter.ToKey(App.DictionaryEntryReader.GetValue(DirectCast(r2, DictionaryEntry)))), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
                                Val = App.NumberFormatter.FormatValue(xeq, App.ManifestDataHolder.GetString2(130849))
                            End If
                        Else
                            ' Non-numeric values are passed through Clean and
                            ' StringConverter2.AsString. The second layout converts with
                            ' StringConverter.ToText and has no Clean step.
                            Val = App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetRangeValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(ColumnLetter(App.IntConverter.ToInteger(App.DictionaryEntryReader.GetValue(DirectCast(r1, DictionaryEntry)))), App.KeyConverter.ToKey(App.DictionaryEntryReader.GetValue(DirectCast(r2, DictionaryEntry)))), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value)))))
                        End If

                        ' This address is built from the Key of r2 and then the Key of r1, with
                        ' fixed strings around them. The cell address above uses their Values
                        ' instead.
                        Dim strFinalSheetAddress As String = App.FilterBuilder2.Build(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(12799), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ReferenceValueReader.GetKey(DirectCast(r2, DictionaryEntry))))), App.ManifestDataHolder.GetString2(443027), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ReferenceValueReader.GetKey(DirectCast(r1, DictionaryEntry)))), App.ManifestDataHolder.GetString2(4552))
                        ' Compares the stored value for Formula with Val through
                        ' ConditionalEqualityChecker, using a flag from ManifestKeyHolder. When it
                        ' reports a match, only an empty Val leads to a command, and SavedValues
                        ' is left untouched. That command carries Formula, SessionKey and
                        ' AppSettings.Original, not PeriodYear. A matching non-empty Val sends
                        ' nothing.
                        If App.ConditionalEqualityChecker.IsEqual(App.HashLookup.GetValue(SavedValues, Formula), Val, App.ManifestKeyHolder.GetInt(318820) <> 0) Then
                            If App.StringComparer.CompareString(Val, "", App.ManifestKeyHolder.GetInt(318824) <> 0) = 0 Then
                                updatecmd1 = App.CommandFactory.Create()
                                App.CommandTextSetter.SetText(updatecmd1, App.ManifestDataHolder.GetString2(443034))
                                Dim dae As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd1), App.ManifestDataHolder.GetString2(131084), Formula)
                                Dim daff As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd1), App.ManifestDataHolder.GetString2(330230), SessionKey)
                                Dim daaa As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd1), App.ManifestDataHolder.GetString2(131124), App.NumberConverter.Format(App.AppSettings.Original))
                                Dim eqin As Integer = App.StringComparer.CompareString(App.TextNormalizer.Normalize(Formula), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(443208)), App.ManifestKeyHolder.GetInt(318828) <> 0)
                                ' InitialiseConn is called before every execute, with a connection
                                ' string built from AppSettings.ConnectionString, CompanyId and a
                                ' fixed string. The same AppSettings.Connection object is passed
                                ' to both calls.
                                _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetPath(), App.ManifestKeyHolder.GetInt(318832))
                                ' The command counts as done when the returned count exceeds a
                                ' ManifestKeyHolder threshold, or when the ConnectionStatus
                                ' comparison gives a particular result. In any other case the
                                ' status text is shown and the loop goes on to the next cell.
                                If App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, App.CommandTextReader.GetCommandText(updatecmd1), App.AppSettings.ConnectionStatus, App.SessionState.GetParameterArray(updatecmd1))) > App.ManifestKeyHolder.GetInt(318836) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.ManifestKeyHolder.GetInt(318840) <> 0) = App.ManifestKeyHolder.GetInt(318844) Then
                                Else
                                    Dim l_DialogResult As DialogResult = App.MessageDisplayer.Show(App.AppSettings.ConnectionStatus)
                                End If
                            End If
                        Else
                            ' When the stored value differs, the code first derives the two label
                            ' parts, valfs and valct, that select rows from LookupData. With
                            ' UseMemberFilter set, neither is filled and both go into the filter
                            ' as empty strings.
                            Dim valfs As String = "" : Dim valct As String = ""
                            If UseMemberFilter = False Then
                                If LayoutMode = 0 Then
                                    ' With LayoutMode 0, valct is the start of RowVal, its length
                                    ' being the position of a marker string less a
                                    ' ManifestKeyHolder amount. valfs is ColVal from a fixed
                                    ' offset onward.
                                    valct = App.SubstringExtractor.Slice(RowVal, App.ManifestKeyHolder.GetInt(318848), (App.IndexFinder.IndexOf(RowVal, App.ManifestDataHolder.GetString2(26361)) - App.ManifestKeyHolder.GetInt(318852)))
                                    valfs = App.StringSlicer.Substring(ColVal, App.ManifestKeyHolder.GetInt(318856))
                                    ' If valfs still contains the separator used for the type
                                    ' suffix, it is cut at the separator's first occurrence, so
                                    ' the lookup uses the bare label.
                                    If App.StringMatcher.Contains(valfs, App.ManifestDataHolder.GetString2(12799)) Then : valfs = App.SubstringExtractor.Slice(valfs, App.ManifestKeyHolder.GetInt(318860), App.IndexFinder.IndexOf(valfs, App.ManifestDataHolder.GetString2(12799))) : End If
                                Else
                                    ' Any other LayoutMode swaps the roles. valfs is RowVal from a
                                    ' fixed offset, and valct is ColVal up to the marker, then cut
                                    ' at the separator in the same way.
                                    valfs = App.StringSlicer.Substring(RowVal, App.ManifestKeyHolder.GetInt(318864))
                                    valct = App.SubstringExtractor.Slice(ColVal, App.ManifestKeyHolder.GetInt(318868), (App.IndexFinder.IndexOf(ColVal, App.ManifestDataHolder.GetString2(26361)) - App.ManifestKeyHolder.GetInt(318872)))
                                    If App.StringMatcher.Contains(valct, App.ManifestDataHolder.GetString2(12799)) Then : valct = App.SubstringExtractor.Slice(valct, App.ManifestKeyHolder.GetInt(318876), App.IndexFinder.IndexOf(valct, App.ManifestDataHolder.GetString2(12799))) : End If
                                End If
                            End If
                            ' LookupData's named table is filtered with an expression built from
                            ' fixed strings placed around valfs and valct, in that order.
                            Dim drs As DataTable = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(LookupData), App.ManifestDataHolder.GetString2(441647))
                            Dim drf As DataRow()
                            Dim xar(App.ManifestKeyHolder.GetInt(318880) - 1) As String : xar(App.ManifestKeyHolder.GetInt(318884)) = App.ManifestDataHolder.GetString2(441670) : xar(App.ManifestKeyHolder.GetInt(318888)) = App.SessionState.ToStr(valfs) : xar(App.ManifestKeyHolder.GetInt(318892)) = App.ManifestDataHolder.GetString2(377651) : xar(App.ManifestKeyHolder.GetInt(318896)) = App.SessionState.ToStr(valct) : xar(App.ManifestKeyHolder.GetInt(318900)) = App.ManifestDataHolder.GetString2(12688)
                            drf = App.RowSelector2.Select(drs, App.ArrayJoiner.JoinValues(xar))
                            ' Commands run only when the number of matching LookupData rows is at
                            ' or below a ManifestKeyHolder limit. With more matches the cell is
                            ' skipped and SavedValues is not touched, so an unchanged cell meets
                            ' the same check on the next save.
                            If drf.Length <= App.ManifestKeyHolder.GetInt(318904) Then
                                ' A non-Nothing Val runs two commands in order: first one whose
                                ' text carries PeriodYear, keyed by Formula and SessionKey, then
                                ' the value command. A failure of the first only shows the status;
                                ' the value command still runs.
                                If Val IsNot Nothing Then
                                    ' SavedValues is updated before either command runs. A
                                    ' failed value command puts the earlier value back, so a
                                    ' later save with the same Val sends the cell again.
                                    Dim prevVal As Object = App.HashLookup.GetValue(SavedValues, Formula)
                                    App.KeyedValueSetter.SetItem(SavedValues, Formula, Val) '''Save Val
                                    updatecmd = App.CommandFactory.Create()
                                    updatecmd1 = App.CommandFactory.Create()
                                    Dim updatecmd8 As OleDbCommand = App.CommandFactory.Create()
                                    Dim updatecmd9 As OleDbCommand = App.CommandFactory.Create()
                                    ' The command text is a ManifestDataHolder string combined
                                    ' with PeriodYear as text. Formula and SessionKey are added as
                                    ' parameters, in that order.
                                    App.CommandTextSetter.SetText(updatecmd1, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(443490), App.IndexFormatter.ToText(PeriodYear)) & "")
                                    Dim dae As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd1), App.ManifestDataHolder.GetString2(131084), Formula)
                                    Dim daff As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd1), App.ManifestDataHolder.GetString2(330230), SessionKey)
                                    _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetPath(), App.ManifestKeyHolder.GetInt(318908))
                                    If App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, App.CommandTextReader.GetCommandText(updatecmd1), App.AppSettings.ConnectionStatus, App.SessionState.GetParameterArray(updatecmd1))) > App.ManifestKeyHolder.GetInt(318912) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.ManifestKeyHolder.GetInt(318916) <> 0) = App.ManifestKeyHolder.GetInt(318920) Then
                                    Else
                                        Dim l_DialogResult As DialogResult = App.MessageDisplayer.Show(App.AppSettings.ConnectionStatus)
                                    End If
                                    ' The value command takes its parameters in the order Formula,
                                    ' Val, PeriodYear, SessionKey. If the command text uses
                                    ' positional placeholders, as OleDb does, this order has to
                                    ' match them.
                                    App.CommandTextSetter.SetText(updatecmd, App.ManifestDataHolder.GetString2(443654))
                                    Dim IsNumeric As Integer = App.StringComparer.CompareString(App.StringConverter2.AsString(Val), "", App.ManifestKeyHolder.GetInt(318924) <> 0)
                                    Dim da As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd), App.ManifestDataHolder.GetString2(131084), Formula)
                                    Dim daa As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd), App.ManifestDataHolder.GetString2(131109), Val)
                                    Dim daaa As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd), App.ManifestDataHolder.GetString2(131124), PeriodYear)
                                    Dim dab As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd), App.ManifestDataHolder.GetString2(330230), SessionKey)
                                    _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetPath(), App.ManifestKeyHolder.GetInt(318928))
                                    Dim i As Integer = App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, App.CommandTextReader.GetCommandText(updatecmd), App.AppSettings.ConnectionStatus, App.SessionState.GetParameterArray(updatecmd)))
                                    ' A count above the threshold counts as saved. Otherwise the
                                    ' SavedValues entry goes back to prevVal, IsLockedData takes
                                    ' the failure setting, and ConnectionStatus is shown.
                                    If i > App.ManifestKeyHolder.GetInt(318932) Then
                                        IsLockedData = (App.ManifestKeyHolder.GetInt(318936) And &HFF) <> 0
                                    Else
                                        IsLockedData = (App.ManifestKeyHolder.GetInt(318940) And &HFF) <> 0
                                        App.KeyedValueSetter.SetItem(SavedValues, Formula, prevVal)
                                        Dim l_DialogResult As DialogResult = App.MessageDisplayer.Show(App.AppSettings.ConnectionStatus)
                                    End If
                                Else
                                    ' With Val Nothing, SavedValues stores Nothing for the key and
                                    ' only the PeriodYear command is sent. No value command runs,
                                    ' and a failure here does not restore the earlier stored
                                    ' value.
                                    App.KeyedValueSetter.SetItem(SavedValues, Formula, Val)

                                    updatecmd1 = App.CommandFactory.Create()
                                    Dim updatecmd8 As OleDbCommand = App.CommandFactory.Create()
                                    App.CommandTextSetter.SetText(updatecmd1, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(443490), App.IndexFormatter.ToText(PeriodYear)) & "")
                                    Dim dae As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd1), App.ManifestDataHolder.GetString2(131084), Formula)
                                    Dim daff As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd1), App.ManifestDataHolder.GetString2(330230), SessionKey)
                                    _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetPath(), App.ManifestKeyHolder.GetInt(318944))
                                    Dim i As Integer = App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, App.CommandTextReader.GetCommandText(updatecmd1), App.AppSettings.ConnectionStatus, App.SessionState.GetParameterArray(updatecmd1)))
                                    If i > App.ManifestKeyHolder.GetInt(318948) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.ManifestKeyHolder.GetInt(318952) <> 0) = App.ManifestKeyHolder.GetInt(318956) Then
                                    Else
                                        Dim l_DialogResult As DialogResult = App.MessageDisplayer.Show(App.AppSettings.ConnectionStatus)
                                    End If
                                End If

                            End If

                        End If
                    ElseIf ReportMode = App.ManifestKeyHolder.GetConstant(318960) Then
                        ' The second layout repeats the label search and cell read. Here xcl is a
                        ' Short, so EndColumn, the loop bound and the step are all converted to
                        ' Short for the row search.
                        Val = ""
                        Dim xrw As Integer = App.ManifestKeyHolder.GetInt(318968)
                        Dim xcl As Short = CShort(App.ManifestKeyHolder.GetInt(318972))
                        Dim RowVal As String = App.StringConverter.ToText(App.HashLookup.GetValue(_cellValues, App.FilterBuilder.BuildFilter(ColumnLetter(App.IntConverter.ToInteger(App.DictionaryEntryReader.GetValue(DirectCast(r1, DictionaryEntry)))), App.TextConverter.Normalize(EndColumn))))
                        Dim ColVal As String = App.StringConverter.ToText(App.HashLookup.GetValue(_cellValues, App.StringJoiner2.Join(ColumnLetter(App.CodeConverter.ToInt(App.TextConverter.Normalize(StartColumn))), App.DictionaryEntryReader.GetValue(DirectCast(r2, DictionaryEntry)))))
                        For xrw = App.CodeConverter.ToInt(StartColumn) To -If(CUInt(If(xrw = App.ManifestKeyHolder.GetInt(318976), 1, 0)) > CUInt(App.ManifestKeyHolder.GetInt(318980) And &HFFFFFFFFL), 1, 0) Step App.ManifestKeyHolder.GetInt(318988)
                            If App.StringComparer.CompareString(ColVal, "", App.ManifestKeyHolder.GetInt(318984) <> 0) <> 0 Then : Exit For : End If
                            ColVal = App.StringConverter.ToText(App.HashLookup.GetValue(_cellValues, App.StringJoiner2.Join(ColumnLetter(App.CodeConverter.ToInt(App.IndexBoxer.Box(xrw))), App.DictionaryEntryReader.GetValue(DirectCast(r2, DictionaryEntry)))))
                        Next
                        For xcl = App.ShortConverter.ToShort(EndColumn) To CShort(-If(CUInt(If(xcl = App.ManifestKeyHolder.GetInt(318992), 1, 0)) > CUInt(App.ManifestKeyHolder.GetInt(318996) And &HFFFFFFFFL), 1, 0)) Step CShort(App.ManifestKeyHolder.GetInt(319004))
                            If App.StringComparer.CompareString(RowVal, "", App.ManifestKeyHolder.GetInt(319000) <> 0) <> 0 Then : Exit For : End If
                            ' Each step formats the Short xcl with ShortFormatter to build the row
                            ' part of the lookup address in r1's column.
                            RowVal = App.StringConverter.ToText(App.HashLookup.GetValue(_cellValues, App.FilterBuilder.BuildFilter(ColumnLetter(App.IntConverter.ToInteger(App.DictionaryEntryReader.GetValue(DirectCast(r1, DictionaryEntry)))), App.ShortFormatter.ToText(xcl))))
                        Next

                        If UseMemberFilter Then
                            ' In this layout the member suffix goes on RowVal: label, separator,
                            ' cmb_memb text, separator, cmb_EqPref text.
                            Dim xar(App.ManifestKeyHolder.GetInt(319008) - 1) As String : xar(App.ManifestKeyHolder.GetInt(319012)) = RowVal : xar(App.ManifestKeyHolder.GetInt(319016)) = App.ManifestDataHolder.GetString2(12799) : xar(App.ManifestKeyHolder.GetInt(319020)) = App.ComboSelection.GetText(cmb_memb) : xar(App.ManifestKeyHolder.GetInt(319024)) = App.ManifestDataHolder.GetString2(12799) : xar(App.ManifestKeyHolder.GetInt(319028)) = App.ComboSelection.GetText(cmb_EqPref)
                            RowVal = App.ArrayJoiner.JoinValues(xar)
                        ElseIf TypeFilterEnabled Or MemberTypeEnabled Then
                            RowVal = App.StringConverter.ToText(App.StringJoiner.Concat(App.FilterBuilder.BuildFilter(RowVal, App.ManifestDataHolder.GetString2(12799)), App.IndexedItemReader.GetItemData(cmb_TypMembers.ItemData, App.ComboSelectedIndexReader.GetSelectedIndex(cmb_TypMembers))))
                        End If
                        ' RowVal is passed first here and ColVal second, the reverse of the first
                        ' layout. The same pair of labels therefore reaches BuildFilter in the
                        ' opposite order and is stored under this layout's own key.
                        Dim Formula As String = App.FilterBuilder.BuildFilter(App.TextConverter.Normalize(App.SessionState.Clean(RowVal)), App.TextConverter.Normalize(App.SessionState.Clean(ColVal)))
                        If TypeOf App.RangeValueReader.GetRangeValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(ColumnLetter(App.IntConverter.ToInteger(App.DictionaryEntryReader.GetValue(DirectCast(r1, DictionaryEntry)))), App.KeyConverter.ToKey(App.DictionaryEntryReader.GetValue(DirectCast(r2, DictionaryEntry)))), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value)) Is Double Or TypeOf App.RangeValueReader.GetRangeValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(ColumnLetter(App.IntConverter.ToInteger(App.DictionaryEntryReader.GetValue(DirectCast(r1, DictionaryEntry)))), App.KeyConverter.ToKey(App.DictionaryEntryReader.GetValue(DirectCast(r2, DictionaryEntry)))), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value)) Is Decimal Then
                            If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeContentReader.GetRangeText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(ColumnLetter(App.IntConverter.ToInteger(App.DictionaryEntryReader.GetValue(DirectCast(r1, DictionaryEntry)))), App.KeyConverter.ToKey(App.DictionaryEntryReader.GetValue(DirectCast(r2, DictionaryEntry)))), App.ValueUnwrapper.GetObject(Missing.Value)))))), "", App.ManifestKeyHolder.GetInt(319032) <> 0) = 0 Then
                                Val = ""
                            ElseIf App.NumberConverter.Format(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RangeContentReader.GetRangeText(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(ColumnLetter(App.IntConverter.ToInteger(App.DictionaryEntryReader.GetValue(DirectCast(r1, DictionaryEntry)))), App.KeyConverter.ToKey(App.DictionaryEntryReader.GetValue(DirectCast(r2, DictionaryEntry)))), App.ValueUnwrapper.GetObject(Missing.Value))))))) = App.ManifestKeyHolder.GetConstant(319036) Then
                                Val = App.ManifestDataHolder.GetString2(45514)
                            Else
                                xeq = App.DoubleConverter.ToDouble(App.ValueUnwrapper.GetObject(App.RangeValueReader.GetRangeValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(ColumnLetter(App.IntConverter.ToInteger(App.DictionaryEntryReader.GetValue(DirectCast(r1, DictionaryEntry)))), App.KeyConverter.ToKey(App.DictionaryEntryReader.GetValue(DirectCast(r2, DictionaryEntry)))), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value))))
                                Val = App.NumberFormatter.FormatValue(xeq, App.ManifestDataHolder.GetString2(130849))
                            End If
                        Else
                            ' Non-numeric values here go through StringConverter.ToText on the raw
                            ' value, without the Clean step the first layout applies.
                            Val = App.StringConverter.ToText(App.RangeValueReader.GetRangeValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(ColumnLetter(App.IntConverter.ToInteger(App.DictionaryEntryReader.GetValue(DirectCast(r1, DictionaryEntry)))), App.KeyConverter.ToKey(App.DictionaryEntryReader.GetValue(DirectCast(r2, DictionaryEntry)))), App.ValueUnwrapper.GetObject(Missing.Value)), App.ValueUnwrapper.GetObject(Missing.Value)))
                        End If
                        ' Uses the Key of r1 before the Key of r2, the reverse of the first
                        ' layout.
                        Dim strFinalSheetAddress As String = App.FilterBuilder2.Build(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(12799), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ReferenceValueReader.GetKey(DirectCast(r1, DictionaryEntry))))), App.ManifestDataHolder.GetString2(443027), App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.ReferenceValueReader.GetKey(DirectCast(r2, DictionaryEntry)))), App.ManifestDataHolder.GetString2(4552))
                        ' When the stored value matches and Val is empty, this layout sends the
                        ' PeriodYear-bearing command used as the first save step. The first layout
                        ' uses a different text with AppSettings.Original in this case.
                        If App.ConditionalEqualityChecker.IsEqual(App.HashLookup.GetValue(SavedValues, Formula), Val, App.ManifestKeyHolder.GetInt(319044) <> 0) Then
                            If App.StringComparer.CompareString(Val, "", App.ManifestKeyHolder.GetInt(319048) <> 0) = 0 Then
                                updatecmd1 = App.CommandFactory.Create()
                                App.CommandTextSetter.SetText(updatecmd1, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(443490), App.IndexFormatter.ToText(PeriodYear)) & "")
                                Dim dae As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd1), App.ManifestDataHolder.GetString2(131084), Formula)
                                Dim daff As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd1), App.ManifestDataHolder.GetString2(330230), SessionKey)
                                _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetPath(), App.ManifestKeyHolder.GetInt(319052))
                                If App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, App.CommandTextReader.GetCommandText(updatecmd1), App.AppSettings.ConnectionStatus, App.SessionState.GetParameterArray(updatecmd1))) > App.ManifestKeyHolder.GetInt(319056) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.ManifestKeyHolder.GetInt(319060) <> 0) = App.ManifestKeyHolder.GetInt(319064) Then
                                Else
                                    Dim l_DialogResult As DialogResult = App.MessageDisplayer.Show(App.AppSettings.ConnectionStatus)
                                End If
                            End If
                        Else
                            Dim valfs As String = ""
                            Dim valct As String = ""
                            If UseMemberFilter = False Then
                                If LayoutMode = 0 Then
                                    ' LayoutMode 0 splits the labels the same way as in the first
                                    ' layout.
                                    valct = App.SubstringExtractor.Slice(RowVal, App.ManifestKeyHolder.GetInt(319068), (App.IndexFinder.IndexOf(RowVal, App.ManifestDataHolder.GetString2(26361)) - App.ManifestKeyHolder.GetInt(319072)))
                                    valfs = App.StringSlicer.Substring(ColVal, App.ManifestKeyHolder.GetInt(319076))
                                    If App.StringMatcher.Contains(valfs, App.ManifestDataHolder.GetString2(12799)) Then : valfs = App.SubstringExtractor.Slice(valfs, App.ManifestKeyHolder.GetInt(319080), App.IndexFinder.IndexOf(valfs, App.ManifestDataHolder.GetString2(12799))) : End If
                                Else
                                    ' Any other LayoutMode takes valfs from RowVal up to the
                                    ' marker and valct from ColVal after the offset, cutting valct
                                    ' at the separator. The first layout does the opposite in this
                                    ' case.
                                    valfs = App.SubstringExtractor.Slice(RowVal, App.ManifestKeyHolder.GetInt(319084), (App.IndexFinder.IndexOf(RowVal, App.ManifestDataHolder.GetString2(26361)) - App.ManifestKeyHolder.GetInt(319088)))
                                    valct = App.StringSlicer.Substring(ColVal, App.ManifestKeyHolder.GetInt(319092))
                                    If App.StringMatcher.Contains(valct, App.ManifestDataHolder.GetString2(12799)) Then : valct = App.SubstringExtractor.Slice(valct, App.ManifestKeyHolder.GetInt(319096), App.IndexFinder.IndexOf(valct, App.ManifestDataHolder.GetString2(12799))) : End If
                                End If
                            End If
                            Dim drs As DataTable = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(LookupData), App.ManifestDataHolder.GetString2(441647))
                            Dim drf As DataRow()
                            Dim xar(App.ManifestKeyHolder.GetInt(319100) - 1) As String : xar(App.ManifestKeyHolder.GetInt(319104)) = App.ManifestDataHolder.GetString2(441670) : xar(App.ManifestKeyHolder.GetInt(319108)) = App.SessionState.ToStr(valfs) : xar(App.ManifestKeyHolder.GetInt(319112)) = App.ManifestDataHolder.GetString2(377651) : xar(App.ManifestKeyHolder.GetInt(319116)) = App.SessionState.ToStr(valct) : xar(App.ManifestKeyHolder.GetInt(319120)) = App.ManifestDataHolder.GetString2(12688)
                            drf = App.RowSelector2.Select(drs, App.ArrayJoiner.JoinValues(xar))

                            ' Same row-count limit as the first layout; more matching rows skip
                            ' the cell and leave SavedValues unchanged.
                            If drf.Length <= App.ManifestKeyHolder.GetInt(319124) Then
                                If Val IsNot Nothing Then

                                    ' prevVal is captured before the overwrite, so a failed value
                                    ' command can put the stored value back.
                                    Dim prevVal As Object = App.HashLookup.GetValue(SavedValues, Formula)
                                    App.KeyedValueSetter.SetItem(SavedValues, Formula, Val) '''Save Val
                                    updatecmd = App.CommandFactory.Create()
                                    updatecmd1 = App.CommandFactory.Create()
                                    Dim updatecmd8 As OleDbCommand = App.CommandFactory.Create()
                                    App.CommandTextSetter.SetText(updatecmd1, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(443490), App.IndexFormatter.ToText(PeriodYear)) & "")
                                    Dim dae As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd1), App.ManifestDataHolder.GetString2(131084), Formula)
                                    Dim daff As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd1), App.ManifestDataHolder.GetString2(330230), SessionKey)
                                    _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetPath(), App.ManifestKeyHolder.GetInt(319128))
                                    If App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, App.CommandTextReader.GetCommandText(updatecmd1), App.AppSettings.ConnectionStatus, App.SessionState.GetParameterArray(updatecmd1))) > App.ManifestKeyHolder.GetInt(319132) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.ManifestKeyHolder.GetInt(319136) <> 0) = App.ManifestKeyHolder.GetInt(319140) Then
                                    Else
                                        Dim l_DialogResult As DialogResult = App.MessageDisplayer.Show(App.AppSettings.ConnectionStatus)
                                    End If
                                    App.CommandTextSetter.SetText(updatecmd, App.ManifestDataHolder.GetString2(443654))
                                    Dim IsNumeric As Integer = App.StringComparer.CompareString(App.StringConverter2.AsString(Val), "", App.ManifestKeyHolder.GetInt(319144) <> 0)
                                    Dim da As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd), App.ManifestDataHolder.GetString2(131084), Formula)
                                    Dim daa As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd), App.ManifestDataHolder.GetString2(131109), Val)
                                    Dim daaa As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd), App.ManifestDataHolder.GetString2(131124), PeriodYear)
                                    Dim dab As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd), App.ManifestDataHolder.GetString2(330230), SessionKey)
                                    _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetPath(), App.ManifestKeyHolder.GetInt(319148))
                                    Dim i As Integer = App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, App.CommandTextReader.GetCommandText(updatecmd), App.AppSettings.ConnectionStatus, App.SessionState.GetParameterArray(updatecmd)))
                                    ' Same outcome handling as the first layout. Success sets
                                    ' IsLockedData one way; failure restores prevVal, sets the
                                    ' other setting and shows ConnectionStatus.
                                    If i > App.ManifestKeyHolder.GetInt(319152) Then
                                        IsLockedData = (App.ManifestKeyHolder.GetInt(319156) And &HFF) <> 0
                                    Else
                                        IsLockedData = (App.ManifestKeyHolder.GetInt(319160) And &HFF) <> 0
                                        App.KeyedValueSetter.SetItem(SavedValues, Formula, prevVal)
                                        Dim l_DialogResult As DialogResult = App.MessageDisplayer.Show(App.AppSettings.ConnectionStatus)
                                    End If
                                Else
                                    ' With Val Nothing, this layout sends a command with its own
                                    ' text, different from its first save step. It is still
                                    ' combined with PeriodYear and keyed by Formula and
                                    ' SessionKey, and SavedValues keeps Nothing even if the
                                    ' command fails.
                                    App.KeyedValueSetter.SetItem(SavedValues, Formula, Val) '''Save Val
                                    updatecmd1 = App.CommandFactory.Create()
                                    App.CommandTextSetter.SetText(updatecmd1, App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(443846), App.IndexFormatter.ToText(PeriodYear)) & "")
                                    Dim dae As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd1), App.ManifestDataHolder.GetString2(131084), Formula)
                                    Dim daff As OleDbParameter = App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(updatecmd1), App.ManifestDataHolder.GetString2(330230), SessionKey)
                                    _remoteServer.InitialiseConn(App.AppSettings.Connection, App.FilterBuilder3.BuildFilter(App.AppSettings.ConnectionString, App.AppSettings.CompanyId, App.ManifestDataHolder.GetString2(45517)), App.AppPaths2.GetPath(), App.ManifestKeyHolder.GetInt(319164))
                                    Dim i As Integer = App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, App.CommandTextReader.GetCommandText(updatecmd1), App.AppSettings.ConnectionStatus, App.SessionState.GetParameterArray(updatecmd1)))
                                    If i > App.ManifestKeyHolder.GetInt(319168) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.ConnectionStatus), "", App.ManifestKeyHolder.GetInt(319172) <> 0) = App.ManifestKeyHolder.GetInt(319176) Then
                                    Else
                                        Dim l_DialogResult As DialogResult = App.MessageDisplayer.Show(App.AppSettings.ConnectionStatus)
                                    End If
                                End If

                            End If

                        End If

                    End If
                End While
            End While

            ' Shown once, after every pair has been visited, based on whatever IsLockedData was
            ' last set to. A result recorded for an earlier cell is replaced by any later cell's
            ' outcome.
            If IsLockedData = True Then
                Dim l_DialogResult As DialogResult = App.MessageDisplayer.Show(App.ManifestDataHolder.GetString2(131137))
            End If
        Catch exr As Exception : App.ErrorLogger.LogException(exr) : App.ErrorHandler.Recover()
        End Try : App.AppSettings.SaveFlag = App.ManifestKeyHolder.GetInt(319180) <> 0
    End Sub

End Class
