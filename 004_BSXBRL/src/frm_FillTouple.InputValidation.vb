Partial Public Class frm_FillTouple
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks one entered value against the rule for its column and returns the outcome. It also
    ''' shows a message for any rejection and recolours cells on the sheet, so calling it changes
    ''' the sheet even when the value passes. Every rejection exits early. A pass falls through to
    ''' the colouring by row kind.
    ''' </summary>
    Private Function ValidateFillInput(ByVal cellValue As String, ByVal columnName As String, ByVal rowNo As Integer) As Boolean

        ' Everything below runs in three stages inside this one Try: an optional repeat-limit scan
        ' over one column, a chain of header-driven format rules, and a final font colouring by
        ' row kind. An exception from any helper call lands in the outer Catch, except inside the
        ' one rule that has its own inner Try. Every cell is addressed afresh through
        ' FilterBuilder.BuildFilter, using a column text and a row number turned into text by
        ' IndexFormatter.ToText, so no range object is kept between steps.
        Try
            ' o is the row index for the repeat scan, and s counts the rows whose text matches.
            Dim o As Integer
            ' s is set and read only inside the repeat-check block. On every other path it stays
            ' at the Integer default of 0 and has no bearing on the result.
            Dim s As Integer
            ' x carries the colour argument for each FontApplier.SetColor call. Each path assigns
            ' it just before use, so a colour left over from the repeat scan never reaches a later
            ' SetColor.
            Dim x As Object
            ' The repeat check runs only when the column-name comparison and the normalised
            ' _cellKey comparison both give the expected results. In every other case the method
            ' goes straight to the per-column format rules.
            If AppHelpers.StringComparer.CompareString(columnName, AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.EnumLookup.GetInt(280568) <> 0) = AppHelpers.EnumLookup.GetInt(280572) And AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_cellKey)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(411863)), AppHelpers.EnumLookup.GetInt(280576) <> 0) <> AppHelpers.EnumLookup.GetInt(280580) Then
                ' The count is seeded here, before the header gate below, so it starts again on
                ' every call and never carries over from an earlier validation. For instance, with
                ' a start of 0, an increment of 1 and a limit of 2, the first matching row moves s
                ' to 1 and is marked, and the second moves it to 2 and is rejected.
                s = AppHelpers.EnumLookup.GetInt(280584)
                ' A second gate applies. The marker text must appear in a fixed header row of the
                ' same column before any rows are scanned. Without it, the repeat limit does not
                ' apply even to the named column.
                If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(280588))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), AppHelpers.ManifestDataHolder.GetString2(129444)) Then
                    ' The loop bound is rowNo, so the scan follows the edited row rather than the
                    ' sheet's used range. Rows further down the column are never read by this
                    ' check.
                    For o = AppHelpers.EnumLookup.GetInt(280592) To rowNo Step AppHelpers.EnumLookup.GetInt(280644)
                        ' Each comparison makes a fresh read of the worksheet and range, so longer
                        ' columns cost one sheet read per row up to rowNo.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(o)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), cellValue, AppHelpers.EnumLookup.GetInt(280596) <> 0) = 0 Then
                            ' A row is counted only when its stored text compares as equal (zero)
                            ' to cellValue. s starts from a lookup value, and the check below
                            ' fires the moment the count reaches its limit, not after the scan
                            ' ends.
                            s = s + AppHelpers.EnumLookup.GetInt(280600)
                            ' The error is raised on row o, where the limit was reached. It is not
                            ' raised on rowNo, so the highlighted and selected cell can be an
                            ' earlier row than the one being edited.
                            If s = AppHelpers.EnumLookup.GetInt(280604) Then
                                ' This path, like every rejection below, carries on the same way
                                ' whatever button the user picks. The message text and title come
                                ' from the string table, and the two display settings come from
                                ' lookup values.
                                Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(129453), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(280608), AppHelpers.EnumLookup.GetInt(280612))
                                ' Every rejection follows the same steps. The cell's font is
                                ' recoloured and the cell is selected, so the user lands on it.
                                ' Then the cell is bolded, and the method exits at once, so at
                                ' most one message is shown per call.
                                Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(o)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                                ' The error colour is built from three lookup values. Every
                                ' rejection branch uses its own three keys, so rejection colours
                                ' are set per branch and need not match each other.
                                x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(280616), AppHelpers.EnumLookup.GetInt(280620), AppHelpers.EnumLookup.GetInt(280624))
                                AppHelpers.FontApplier.SetColor(errorFont, x)
                                ' Selecting the cell moves the sheet's selection to row o of the
                                ' scanned column, away from whatever cell the user was editing.
                                AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(o)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                                AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(o)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                                ' Leaving here also ends the scan, so rows after o up to rowNo are
                                ' neither counted nor marked on this call.
                                ValidateFillInput = AppHelpers.EnumLookup.GetInt(280628) <> 0
                                Exit Function
                            End If
                            ' Matching rows under the limit get a marker colour right away. Those
                            ' marks stay in place if a later row hits the limit or if the scan
                            ' ends without error, because nothing in this method resets them.
                            Dim markFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(o)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                            ' The marker colour uses a different set of lookup keys from the error
                            ' colour above, so a marked row and the row that hit the limit can
                            ' look different.
                            x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(280632), AppHelpers.EnumLookup.GetInt(280636), AppHelpers.EnumLookup.GetInt(280640))
                            ' The scan reads each row's stored text, including row rowNo itself.
                            ' The edited row is therefore counted only if the sheet already holds
                            ' cellValue there when this runs.
                            AppHelpers.FontApplier.SetColor(markFont, x)
                        End If
                    Next
                End If
            End If

            ' The rule for the column comes from the text in a fixed row of that column, not from
            ' columnName itself. Branches are tried in order and the first match wins, so
            ' reordering them changes which rule a header gets. A header that matches no branch
            ' skips every format check and goes straight to colouring.
            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(280648))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), AppHelpers.ManifestDataHolder.GetString2(129496), AppHelpers.EnumLookup.GetInt(280652) <> 0) = 0 Then
                ' A header matching this first branch returns at once with the looked-up result.
                ' No format rule and no row-kind colouring runs for it, so the cell keeps whatever
                ' font it had, apart from marks made by the repeat scan.
                ValidateFillInput = AppHelpers.EnumLookup.GetInt(280656) <> 0
                ' This exit skips the colouring block, so the result for this header never comes
                ' from the final assignment at the end of the Try.
                Exit Function
            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(280660))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), AppHelpers.ManifestDataHolder.GetString2(129509), AppHelpers.EnumLookup.GetInt(280664) <> 0) = 0 Then
                ' Only this branch strips the marker. Every later branch tests cellValue exactly
                ' as it was passed in, marker included.
                If AppHelpers.StringMatcher.Contains(cellValue, AppHelpers.ManifestDataHolder.GetString2(4555)) Then
                    ' Every occurrence of the marker text is removed, the cleaned text is written
                    ' back to the cell, and the checks below then run on the stripped text.
                    cellValue = AppHelpers.StringReplacer.Replace(cellValue, AppHelpers.ManifestDataHolder.GetString2(4555), "")
                    ' The cleaned text is written to row rowNo of columnName before any check
                    ' runs. A value that is then rejected still stays on the sheet in its stripped
                    ' form.
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), cellValue)
                End If
                ' This second test looks at cellValue as it stands after the step above. If the
                ' marker is still found, the cell is written once more with the marker replaced,
                ' while cellValue itself is left as it was.
                If AppHelpers.StringMatcher.Contains(cellValue, AppHelpers.ManifestDataHolder.GetString2(4555)) Then
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.StringReplacer.Replace(cellValue, AppHelpers.ManifestDataHolder.GetString2(4555), ""))
                End If
                ' The check for this column depends on _errorCount. At either of the two listed
                ' values the text must pass IsNumericList. Otherwise it must pass MatchesPattern,
                ' so the same input can be accepted in one state and rejected in another.
                If _errorCount = AppHelpers.EnumLookup.GetInt(280668) Or _errorCount = AppHelpers.EnumLookup.GetInt(280672) Then
                    ' In this state only IsNumericList decides, and MatchesPattern is not
                    ' consulted. A value passing the list check goes straight on to the row-kind
                    ' colouring.
                    If Not IsNumericList(cellValue) Then
                        ' This message key is shared with three later rejections, two under the
                        ' window-setting header and one pattern-only rule, so the same text can
                        ' appear for a list failure and for a pattern failure.
                        Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(129833), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(280676), AppHelpers.EnumLookup.GetInt(280680))
                        ' Here the rejected cell is always the edited cell at rowNo in columnName.
                        ' This differs from the repeat check, which marks the row where the limit
                        ' was reached.
                        Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                        ' Font colour, selection and bold all target the edited cell at rowNo in
                        ' columnName, and so does every rejection from here to the end of the rule
                        ' chain.
                        x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(280684), AppHelpers.EnumLookup.GetInt(280688), AppHelpers.EnumLookup.GetInt(280692))
                        AppHelpers.FontApplier.SetColor(errorFont, x)
                        AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                        AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                        ValidateFillInput = AppHelpers.EnumLookup.GetInt(280696) <> 0
                        Exit Function
                    End If
                ElseIf Not MatchesPattern(cellValue) Then
                    ' Outside the two listed _errorCount values this branch applies MatchesPattern
                    ' instead. Its message key is also used by two later pattern branches, so the
                    ' text alone does not show which column's rule refused the value.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(129589), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(280700), AppHelpers.EnumLookup.GetInt(280704))
                    Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ' The colour keys here differ from those in the list branch just above, so a
                    ' pattern failure and a list failure in the same column may be coloured
                    ' differently.
                    x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(280708), AppHelpers.EnumLookup.GetInt(280712), AppHelpers.EnumLookup.GetInt(280716))
                    AppHelpers.FontApplier.SetColor(errorFont, x)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ValidateFillInput = AppHelpers.EnumLookup.GetInt(280720) <> 0
                    Exit Function
                End If
            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(280724))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), AppHelpers.ManifestDataHolder.GetString2(129668), AppHelpers.EnumLookup.GetInt(280728) <> 0) = 0 Then
                ' The value fails only when its normalised text fails both comparisons, so either
                ' of the two accepted texts passes.
                If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(cellValue)), AppHelpers.ManifestDataHolder.GetString2(19952), AppHelpers.EnumLookup.GetInt(280732) <> 0) <> AppHelpers.EnumLookup.GetInt(280736) And AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(cellValue), AppHelpers.ManifestDataHolder.GetString2(109278), AppHelpers.EnumLookup.GetInt(280740) <> 0) <> AppHelpers.EnumLookup.GetInt(280744) Then
                    ' The two comparisons above are tested against lookup values rather than zero,
                    ' so which outcome counts as a match follows those table entries.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(129683), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(280748), AppHelpers.EnumLookup.GetInt(280752))
                    Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(280756), AppHelpers.EnumLookup.GetInt(280760), AppHelpers.EnumLookup.GetInt(280764))
                    AppHelpers.FontApplier.SetColor(errorFont, x)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ValidateFillInput = AppHelpers.EnumLookup.GetInt(280768) <> 0
                    Exit Function
                End If
            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(280772))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), AppHelpers.ManifestDataHolder.GetString2(129776), AppHelpers.EnumLookup.GetInt(280776) <> 0) = AppHelpers.EnumLookup.GetInt(280780) Or AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(280784))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), AppHelpers.ManifestDataHolder.GetString2(129799), AppHelpers.EnumLookup.GetInt(280788) <> 0) = AppHelpers.EnumLookup.GetInt(280792) Then
                ' The header test for this branch accepts either of two header texts, each read
                ' from its own row key and compared against a lookup value. A value must pass
                ' MatchesPattern first, and only then is its converted form tested against the
                ' upper limit below.
                If Not MatchesPattern(cellValue) Then
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(129589), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(280796), AppHelpers.EnumLookup.GetInt(280800))
                    ' The pattern failure and the limit failure in this branch use different
                    ' message keys, so the text tells the user which of the two checks refused the
                    ' value.
                    Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(280804), AppHelpers.EnumLookup.GetInt(280808), AppHelpers.EnumLookup.GetInt(280812))
                    AppHelpers.FontApplier.SetColor(errorFont, x)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ValidateFillInput = AppHelpers.EnumLookup.GetInt(280816) <> 0
                    Exit Function
                ElseIf AppHelpers.NumberConverter.Format(cellValue) > AppHelpers.EnumLookup.GetConstant(280820) Then
                    ' The test is strictly greater-than, so a converted value equal to the limit
                    ' passes. With a limit of 100, an entry of 100 is kept and anything above it
                    ' is refused. No lower bound is applied, so small values are judged by
                    ' MatchesPattern alone.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(411930), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(280828), AppHelpers.EnumLookup.GetInt(280832))
                    Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(280836), AppHelpers.EnumLookup.GetInt(280840), AppHelpers.EnumLookup.GetInt(280844))
                    AppHelpers.FontApplier.SetColor(errorFont, x)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ValidateFillInput = AppHelpers.EnumLookup.GetInt(280848) <> 0
                    Exit Function
                End If
            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(280852))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), AppHelpers.ManifestDataHolder.GetString2(129808), AppHelpers.EnumLookup.GetInt(280856) <> 0) = 0 Then
                ' This rule uses MatchesPattern only, with no length or range limit on the value.
                If Not MatchesPattern(cellValue) Then
                    ' This header's rule checks the pattern only, yet it shows the message key
                    ' used by the list branches rather than the text of the other pattern-only
                    ' branches.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(129833), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(280860), AppHelpers.EnumLookup.GetInt(280864))
                    Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(280868), AppHelpers.EnumLookup.GetInt(280872), AppHelpers.EnumLookup.GetInt(280876))
                    AppHelpers.FontApplier.SetColor(errorFont, x)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ValidateFillInput = AppHelpers.EnumLookup.GetInt(280880) <> 0
                    Exit Function
                End If
            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(280884))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(129912))), AppHelpers.EnumLookup.GetInt(280888) <> 0) = 0 Then
                ' A global window setting picks the check for this column. At the listed value the
                ' text must pass MatchesPattern; otherwise it must pass IsNumericList.
                If AppHelpers.AppSettings.WindowY = AppHelpers.EnumLookup.GetInt(280892) Then
                    ' When the window setting matches, the pattern check alone decides here and
                    ' IsNumericList is not run.
                    If Not MatchesPattern(cellValue) Then
                        Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(129833), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(280896), AppHelpers.EnumLookup.GetInt(280900))
                        Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                        x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(280904), AppHelpers.EnumLookup.GetInt(280908), AppHelpers.EnumLookup.GetInt(280912))
                        AppHelpers.FontApplier.SetColor(errorFont, x)
                        AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                        AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                        ValidateFillInput = AppHelpers.EnumLookup.GetInt(280916) <> 0
                        Exit Function
                    End If
                ElseIf Not IsNumericList(cellValue) Then
                    ' In every other window state only IsNumericList decides. The setting is read
                    ' on each call, so changing it between edits changes which check the next
                    ' validation uses.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(129833), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(280920), AppHelpers.EnumLookup.GetInt(280924))
                    Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(280928), AppHelpers.EnumLookup.GetInt(280932), AppHelpers.EnumLookup.GetInt(280936))
                    AppHelpers.FontApplier.SetColor(errorFont, x)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ValidateFillInput = AppHelpers.EnumLookup.GetInt(280940) <> 0
                    Exit Function
                End If
            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(280944))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(129925))), AppHelpers.EnumLookup.GetInt(280948) <> 0) = 0 Then
                ' Another pattern-only rule. It has no length or range limit, and its message is
                ' shared with other pattern rejections.
                If Not MatchesPattern(cellValue) Then
                    ' As in the branch above, the header key passes through NormalizeKey before
                    ' comparing, while the sheet-side header text is only converted to a string
                    ' and not normalised.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(129589), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(280952), AppHelpers.EnumLookup.GetInt(280956))
                    Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(280960), AppHelpers.EnumLookup.GetInt(280964), AppHelpers.EnumLookup.GetInt(280968))
                    AppHelpers.FontApplier.SetColor(errorFont, x)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ValidateFillInput = AppHelpers.EnumLookup.GetInt(280972) <> 0
                    Exit Function
                End If
            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(280976))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), AppHelpers.ManifestDataHolder.GetString2(133362), AppHelpers.EnumLookup.GetInt(280980) <> 0) = 0 Then
                ' Any exception from this pattern check is logged and recovered here without
                ' marking the cell or leaving the function. Control then falls through to the
                ' row-kind colouring and the success assignment at the end, so a value that makes
                ' the match throw is not rejected by this rule.
                Try
                    ' The pattern is fetched inside the inner Try. A failure while reading it is
                    ' caught by the handler below as well, and the rule is then passed instead of
                    ' the call ending with False.
                    Dim pattern As String = AppHelpers.ManifestDataHolder.GetString2(129965)
                    ' The pattern text is read from the string table on every call and passed to
                    ' LikePatternMatcher.IsMatch together with the raw cellValue.
                    If Not AppHelpers.LikePatternMatcher.IsMatch(cellValue, pattern) Then
                        ' Only a clean non-match reaches this rejection. Its message key is not
                        ' used by any other rule, so this text points to this column's format.
                        Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(130086), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(280984), AppHelpers.EnumLookup.GetInt(280988))
                        Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                        x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(280992), AppHelpers.EnumLookup.GetInt(280996), AppHelpers.EnumLookup.GetInt(281000))
                        AppHelpers.FontApplier.SetColor(errorFont, x)
                        AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                        AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                        ValidateFillInput = AppHelpers.EnumLookup.GetInt(281004) <> 0
                        Exit Function
                    End If
                Catch ex As Exception
                    ' Logging and recovery happen here instead of in the outer handler, so the
                    ' method keeps running and does not return the default result.
                    AppHelpers.ErrorLogger.LogException(ex)
                    ' Once Recover returns, execution leaves the If chain, because this branch was
                    ' the one chosen. No later header rule is tried before the row-kind colouring.
                    AppHelpers.ErrorHandler.Recover()
                End Try
            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(281008))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))), AppHelpers.ManifestDataHolder.GetString2(130183), AppHelpers.EnumLookup.GetInt(281012) <> 0) = 0 Then
                ' Both bounds are inclusive. For example, with bounds 3 and 10, lengths 3 to 10
                ' pass, while 2 and 11 fail. The pattern check below runs only on values whose
                ' length passed.
                If AppHelpers.CountChecker.GetLength(cellValue) < AppHelpers.EnumLookup.GetInt(281016) Or AppHelpers.CountChecker.GetLength(cellValue) > AppHelpers.EnumLookup.GetInt(281020) Then
                    ' The length failure and the pattern failure below show the same message key,
                    ' so the user sees one text for both. Only the bold, selected cell shows where
                    ' the problem is.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(130226), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(281024), AppHelpers.EnumLookup.GetInt(281028))
                    Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(281032), AppHelpers.EnumLookup.GetInt(281036), AppHelpers.EnumLookup.GetInt(281040))
                    AppHelpers.FontApplier.SetColor(errorFont, x)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ValidateFillInput = AppHelpers.EnumLookup.GetInt(281044) <> 0
                    Exit Function
                End If
                ' The pattern is fetched only after the length check has passed, so a value of the
                ' wrong length never triggers this string-table read.
                Dim pattern As String = AppHelpers.ManifestDataHolder.GetString2(130265)
                ' The length check above counts the raw cellValue. The pattern is applied to what
                ' UpperCaseConverter returns for it, so the two checks can see different text.
                If Not AppHelpers.LikePatternMatcher.IsMatch(AppHelpers.UpperCaseConverter.ReadValue(cellValue), pattern) Then
                    ' A non-matching value of acceptable length ends here. Its rejection looks
                    ' like a length rejection, apart from the colour keys each one uses.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(130226), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(281048), AppHelpers.EnumLookup.GetInt(281052))
                    Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(281056), AppHelpers.EnumLookup.GetInt(281060), AppHelpers.EnumLookup.GetInt(281064))
                    AppHelpers.FontApplier.SetColor(errorFont, x)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ValidateFillInput = AppHelpers.EnumLookup.GetInt(281068) <> 0
                    Exit Function
                End If
            ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(281072))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(130348))), AppHelpers.EnumLookup.GetInt(281076) <> 0) = 0 Then
                ' The value passes when at least one row of the chosen table in _resultDataSet
                ' matches the built filter. Any match count above zero is accepted, so repeated
                ' entries in the table do no harm. A table with no matching rows rejects the
                ' value.
                If AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(_resultDataSet), AppHelpers.EnumLookup.GetInt(281080)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(130395), AppHelpers.UpperCaseConverter.ReadValue(AppHelpers.SessionState.ToStr(cellValue)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length = 0 Then
                    ' The lookup reads a table by index from _resultDataSet, which must already be
                    ' loaded before this runs. If that read throws, the outer Catch ends the call
                    ' with False and no message is shown. The filter is built from a string-table
                    ' value, cellValue after SessionState.ToStr and UpperCaseConverter, and a
                    ' third string-table value.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(130422), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(281084), AppHelpers.EnumLookup.GetInt(281088))
                    Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(281092), AppHelpers.EnumLookup.GetInt(281096), AppHelpers.EnumLookup.GetInt(281100))
                    AppHelpers.FontApplier.SetColor(errorFont, x)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ValidateFillInput = AppHelpers.EnumLookup.GetInt(281104) <> 0
                    Exit Function
                End If
            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(281108))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))), AppHelpers.ManifestDataHolder.GetString2(130463)) Then
                ' This header is matched with Contains, not an equality test, so any header text
                ' that includes the marker is caught here unless an earlier branch took it first.
                ' Unlike the range-length branch above, the pattern is fetched before the length
                ' test.
                Dim pattern As String = AppHelpers.ManifestDataHolder.GetString2(130482)
                ' An exact length is required first, and the pattern runs only once the length is
                ' right. The length is taken from the raw cellValue, while the pattern sees the
                ' value returned by UpperCaseConverter.
                If AppHelpers.CountChecker.GetLength(cellValue) <> AppHelpers.EnumLookup.GetInt(281112) Then
                    ' The required length is a single lookup value. With a required length of 6,
                    ' values of five or seven characters are refused here, and only six-character
                    ' values go on to the pattern. Both failures in this branch share one message
                    ' key.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(130513), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(281116), AppHelpers.EnumLookup.GetInt(281120))
                    Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(281124), AppHelpers.EnumLookup.GetInt(281128), AppHelpers.EnumLookup.GetInt(281132))
                    AppHelpers.FontApplier.SetColor(errorFont, x)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ValidateFillInput = AppHelpers.EnumLookup.GetInt(281136) <> 0
                    Exit Function
                ElseIf Not AppHelpers.LikePatternMatcher.IsMatch(AppHelpers.UpperCaseConverter.ReadValue(cellValue), pattern) Then
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(130513), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(281140), AppHelpers.EnumLookup.GetInt(281144))
                    Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(281148), AppHelpers.EnumLookup.GetInt(281152), AppHelpers.EnumLookup.GetInt(281156))
                    AppHelpers.FontApplier.SetColor(errorFont, x)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ValidateFillInput = AppHelpers.EnumLookup.GetInt(281160) <> 0
                    Exit Function
                End If
            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(281164))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))), AppHelpers.ManifestDataHolder.GetString2(130550)) Then
                ' Another Contains-based header match with exact length first, then pattern, each
                ' using its own string and length keys. Because Contains matches substrings, a
                ' header that holds both this marker and the one tested just above goes to the
                ' earlier branch.
                Dim pattern As String = AppHelpers.ManifestDataHolder.GetString2(130569)
                If AppHelpers.CountChecker.GetLength(cellValue) <> AppHelpers.EnumLookup.GetInt(281168) Then
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(130582), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(281172), AppHelpers.EnumLookup.GetInt(281176))
                    Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(281180), AppHelpers.EnumLookup.GetInt(281184), AppHelpers.EnumLookup.GetInt(281188))
                    AppHelpers.FontApplier.SetColor(errorFont, x)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ' The returned value comes from the lookup table, like every other result
                    ' here, so what a rejection returns follows that table entry.
                    ValidateFillInput = AppHelpers.EnumLookup.GetInt(281192) <> 0
                    Exit Function
                ElseIf Not AppHelpers.LikePatternMatcher.IsMatch(AppHelpers.UpperCaseConverter.ReadValue(cellValue), pattern) Then
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(130582), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(281196), AppHelpers.EnumLookup.GetInt(281200))
                    Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(281204), AppHelpers.EnumLookup.GetInt(281208), AppHelpers.EnumLookup.GetInt(281212))
                    AppHelpers.FontApplier.SetColor(errorFont, x)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ValidateFillInput = AppHelpers.EnumLookup.GetInt(281216) <> 0
                    Exit Function
                End If
            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(281220))), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))))), AppHelpers.ManifestDataHolder.GetString2(130619)) Then
                ' This is the final rule in the chain. Its pattern, length and message keys are
                ' separate from those of the two similar branches above, so each branch can demand
                ' a different length and format.
                Dim pattern As String = AppHelpers.ManifestDataHolder.GetString2(98921)
                ' Same exact-length-then-pattern order as the branches above. These two tests are
                ' separate Ifs rather than ElseIf, but the first one exits on failure, so the
                ' result is the same.
                If AppHelpers.CountChecker.GetLength(cellValue) <> AppHelpers.EnumLookup.GetInt(281224) Then
                    ' As in the two similar branches, the length failure and the pattern failure
                    ' below share this one message key.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(130668), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(281228), AppHelpers.EnumLookup.GetInt(281232))
                    Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(281236), AppHelpers.EnumLookup.GetInt(281240), AppHelpers.EnumLookup.GetInt(281244))
                    AppHelpers.FontApplier.SetColor(errorFont, x)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ValidateFillInput = AppHelpers.EnumLookup.GetInt(281248) <> 0
                    Exit Function
                End If
                If Not AppHelpers.LikePatternMatcher.IsMatch(AppHelpers.UpperCaseConverter.ReadValue(cellValue), pattern) Then
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(130668), AppHelpers.ManifestDataHolder.GetString2(49885), AppHelpers.EnumLookup.GetInt(281252), AppHelpers.EnumLookup.GetInt(281256))
                    Dim errorFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(281260), AppHelpers.EnumLookup.GetInt(281264), AppHelpers.EnumLookup.GetInt(281268))
                    AppHelpers.FontApplier.SetColor(errorFont, x)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    AppHelpers.RangeFormatter.SetBold(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ValidateFillInput = AppHelpers.EnumLookup.GetInt(281272) <> 0
                    Exit Function
                End If
            End If

            ' This colouring runs only once every rule above has passed. The flags are checked in
            ' order, detail, then total, then summary, so if more than one is set, the first one
            ' wins. Only the font colour changes here, so a cell bolded by an earlier failure
            ' stays bold.
            If _hasDetailRows Then
                ' In detail mode, these four columns get the colour given by name as text. Every
                ' other column gets a made colour. Both forms go through the same SetColor call.
                If AppHelpers.StringComparer.CompareString(columnName, AppHelpers.ManifestDataHolder.GetString2(43682), AppHelpers.EnumLookup.GetInt(281276) <> 0) = AppHelpers.EnumLookup.GetInt(281280) Or AppHelpers.StringComparer.CompareString(columnName, AppHelpers.ManifestDataHolder.GetString2(3176), AppHelpers.EnumLookup.GetInt(281284) <> 0) = AppHelpers.EnumLookup.GetInt(281288) Or AppHelpers.StringComparer.CompareString(columnName, AppHelpers.ManifestDataHolder.GetString2(44536), AppHelpers.EnumLookup.GetInt(281292) <> 0) = AppHelpers.EnumLookup.GetInt(281296) Or AppHelpers.StringComparer.CompareString(columnName, AppHelpers.ManifestDataHolder.GetString2(44542), AppHelpers.EnumLookup.GetInt(281300) <> 0) = AppHelpers.EnumLookup.GetInt(281304) Then
                    ' The font is fetched fresh for the cell at rowNo in columnName. Every
                    ' colouring path below uses this same cell address, so only the colour differs
                    ' between them.
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ' x is declared Object so it can hold either a colour name as text or a value
                    ' from ColorFactory4.MakeColor.
                    x = AppHelpers.ManifestDataHolder.GetString2(43797)
                    ' The named colour comes from the same string key in the total and summary
                    ' paths, so the picked-out column looks alike in all three modes.
                    AppHelpers.FontApplier.SetColor(cellFont, x)
                Else
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    ' Columns outside the four get a colour from their own three lookup keys,
                    ' separate from the keys used in the other modes.
                    x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(281308), AppHelpers.EnumLookup.GetInt(281312), AppHelpers.EnumLookup.GetInt(281316))
                    AppHelpers.FontApplier.SetColor(cellFont, x)
                End If
            ElseIf _hasTotalRows Then
                ' In total mode, only this one column gets the named colour.
                If AppHelpers.StringComparer.CompareString(columnName, AppHelpers.ManifestDataHolder.GetString2(43634), AppHelpers.EnumLookup.GetInt(281320) <> 0) = 0 Then
                    ' This test compares columnName for equality against zero, while the
                    ' detail-mode tests above compare against lookup values.
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    x = AppHelpers.ManifestDataHolder.GetString2(43797)
                    AppHelpers.FontApplier.SetColor(cellFont, x)
                Else
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(281324), AppHelpers.EnumLookup.GetInt(281328), AppHelpers.EnumLookup.GetInt(281332))
                    AppHelpers.FontApplier.SetColor(cellFont, x)
                End If
            ElseIf _hasSummaryRows Then
                ' In summary mode, only this one column gets the named colour.
                If AppHelpers.StringComparer.CompareString(columnName, AppHelpers.ManifestDataHolder.GetString2(44548), AppHelpers.EnumLookup.GetInt(281336) <> 0) = 0 Then
                    ' Summary mode has the same structure as total mode, with its own column key
                    ' and its own made colour for the other columns.
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    x = AppHelpers.ManifestDataHolder.GetString2(43797)
                    AppHelpers.FontApplier.SetColor(cellFont, x)
                Else
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                    x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(281340), AppHelpers.EnumLookup.GetInt(281344), AppHelpers.EnumLookup.GetInt(281348))
                    AppHelpers.FontApplier.SetColor(cellFont, x)
                End If
            Else
                ' With no row-kind flag set, every column gets the same colour, and no key column
                ' is picked out.
                Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(columnName, AppHelpers.IndexFormatter.ToText(rowNo)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                ' This default path makes no column comparison at all. It needs only one font
                ' fetch and one SetColor on the edited cell.
                x = AppHelpers.ColorFactory4.MakeColor(AppHelpers.EnumLookup.GetInt(281352), AppHelpers.EnumLookup.GetInt(281356), AppHelpers.EnumLookup.GetInt(281360))
                AppHelpers.FontApplier.SetColor(cellFont, x)
            End If
            ' This is reached only when no rule rejected the value, or when the inner Try
            ' swallowed an exception.
            ValidateFillInput = AppHelpers.EnumLookup.GetInt(281364) <> 0
        Catch ex As Exception
            ' ValidateFillInput is assigned only just before an Exit Function or as the very last
            ' statement of this Try. An exception anywhere else therefore ends up here with the
            ' result still at the Boolean default, False. The cell's font may already have been
            ' partly recoloured by then.
            AppHelpers.ErrorLogger.LogException(ex)
            ' Nothing in this handler selects or bolds a cell, so unlike a rejection the user is
            ' not moved to the cell being validated.
            AppHelpers.ErrorHandler.Recover()
        End Try
    End Function
End Class
