Imports System.Reflection

Partial Public Class Frm_spreadbalancesheet
    Inherits Form

    ''' <summary>
    ''' Reads the headings of the active cell's row and column, looks up the matching key, and then
    ''' either opens a picker and writes to the cell (returning "") or returns both headings and the
    ''' key joined together. strResult is never initialised, so when no branch matches, or when an
    ''' early exit or an exception ends the Try, the method returns Nothing.
    ''' </summary>
    Private Function BuildSelectionResult() As String
        Dim strResult As String
        ' i is a local Integer, so it starts at 0. Both layout branches use it as the column
        ' counter, and that starting 0 is what the iLastCol bound test compares before i is first
        ' assigned.
        Dim i As Integer

        ' _isReadOnly gates every picker branch. When it is False, those branches return ""
        ' without showing a dialog or touching the cell. Finally resets it, so it never carries
        ' over between calls.
        _isReadOnly = AppHelpers.EnumLookup.GetInt(319240) <> 0
        ' Both forms are created new on every call and disposed in Finally. Any reference to them
        ' kept past this method points to a disposed form.
        AppHelpers.FormRegistry.ShowControlForm = New frm_ShowCtlr
        ' Both forms are reached through FormRegistry rather than held in locals, so every branch
        ' and the Finally block work on the same two instances. OpacityForm is the one shown
        ' modally, while ShowControlForm only receives SetCtrl, a start position and, in one
        ' branch, TopMost.
        AppHelpers.FormRegistry.OpacityForm = New Frm_Opacity
        ' Any exception in this block is swallowed by the empty Catch. strResult keeps whatever it
        ' held at that point (Nothing unless already set), and Finally still disposes both forms
        ' and resets the flag.
        Try
            ' Cells of this type are left alone. Exit Try goes straight to Finally, so nothing is
            ' read or written and the method returns Nothing.
            If AppHelpers.RangeRowInfoReader.Read(AppHelpers.ActiveRangeGetter.GetActive(ExcelObj)) = AppHelpers.EnumLookup.GetInt(319244) Then
                Exit Try
            End If
            ' The sheet is fetched again on the next line rather than kept. When IsEnabled reports
            ' True, the sheet flag is set to EnumLookup(319248) <> 0 before any address or value
            ' is read. When it reports False, the sheet is left as it is.
            If AppHelpers.EnabledFlagReader.IsEnabled(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj))) Then
                AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.EnumLookup.GetInt(319248) <> 0)
            End If

            ' sAddress first holds the address in the second reference style. After the slice
            ' below, it keeps only the text before the separator, which the vertical scans pair
            ' with each row number through FilterBuilder.BuildFilter.
            Dim sAddress As String
            ' iRowIndex is the active cell's row number and stays fixed while the horizontal scans
            ' move through columns with ColumnLetter(i).
            Dim iRowIndex As Integer
            ' _companyName holds the active cell's address in one reference style. Every later
            ' read and write to the cell goes through this address, so it must stay the active
            ' cell's address until the method returns.
            _companyName = AppHelpers.RangeAddressReader.GetAddress(AppHelpers.ActiveRangeGetter.GetActive(ExcelObj), Missing.Value, Missing.Value, CType(AppHelpers.EnumLookup.GetInt(319252), OWC11.XlReferenceStyle), Missing.Value, Missing.Value)
            ' sAddress takes the same address in a second reference style, with the leading
            ' characters dropped. The next two lines split it at the same separator.
            sAddress = AppHelpers.StringSlicer.Substring(AppHelpers.RangeAddressReader.GetAddress(AppHelpers.ActiveRangeGetter.GetActive(ExcelObj), Missing.Value, Missing.Value, CType(AppHelpers.EnumLookup.GetInt(319256), OWC11.XlReferenceStyle), Missing.Value, Missing.Value), AppHelpers.EnumLookup.GetInt(319260))
            ' The text after the separator parses as the row index used in the row scans. Text
            ' that does not convert throws into the empty Catch.
            iRowIndex = AppHelpers.CodeConverter.ToInteger(AppHelpers.StringSlicer.Substring(sAddress, AppHelpers.CharIndexFinder.IndexOf(sAddress, AppHelpers.ManifestDataHolder.GetString2(58819)) + AppHelpers.EnumLookup.GetInt(319264)))
            ' This cut must come after iRowIndex is parsed, because it ends sAddress at the
            ' separator. The text after the separator, which the line above reads as the row
            ' number, is no longer in sAddress once this runs.
            sAddress = AppHelpers.SubstringExtractor.Slice(sAddress, AppHelpers.EnumLookup.GetInt(319268), AppHelpers.IndexFinder.IndexOf(sAddress, AppHelpers.ManifestDataHolder.GetString2(58819)))

            ' Clearing first means that if the read on the next line throws, Value_frmCtrl holds
            ' "" rather than a value left over from an earlier call.
            Value_frmCtrl = ""
            ' The cell's current value is primed here. Each picker branch writes Value_frmCtrl
            ' back after its dialog, so this value is what lands in the cell unless something
            ' changes it while the dialog is open.
            Value_frmCtrl = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value))))
            ' Both headings must start empty. Each scan below stops as soon as its text is
            ' non-empty, so a leftover value would skip the scan entirely.
            _filterText2 = ""
            ' In the first layout this field takes the heading found along the active row, and
            ' _filterText2 takes the one found in the active column. The Else branch swaps those
            ' roles, so which field holds which heading depends on LayoutMode.
            _filterText3 = ""

            ' Only one branch runs. Each branch performs one vertical scan over rows at the fixed
            ' column in sAddress and one horizontal scan over columns at the fixed row iRowIndex.
            ' LayoutMode decides which heading field each scan fills.
            If LayoutMode = AppHelpers.EnumLookup.GetInt(319272) Then
                ' The vertical scan starts at the row number converted from EndColumn and keeps
                ' going while the row stays at or above iLastRow.
                Dim iFirstRow As Integer = AppHelpers.CodeConverter.ToInteger(EndColumn)
                ' iLastRow is always -1 or 0. The inner If yields 1 only when _currentRow, still
                ' holding its value from before this call, equals EnumLookup(319276), and 1 beats
                ' the masked bound only when that bound is 0. For example, with equality and a
                ' bound of 0 the test is 1 > 0 and iLastRow becomes -1; every other case gives 0.
                Dim iLastRow As Integer = If(If(_currentRow = AppHelpers.EnumLookup.GetInt(319276), 1L, 0L) > (CLng(AppHelpers.EnumLookup.GetInt(319280)) And &HFFFFFFFFL), -1, 0)
                ' _currentRow is a field, so after this assignment the scan position is shared
                ' with the rest of the class and keeps its final value after the method returns.
                ' The bound test above must read it before this overwrite.
                _currentRow = iFirstRow
                ' The loop ends either through Exit Do once a heading has been read, or when
                ' _currentRow drops below iLastRow.
                Do While _currentRow >= iLastRow
                    ' The nearest non-empty cell wins. If every cell down to the bound is empty,
                    ' the heading stays "" and the key lookup runs on an empty filter.
                    If AppHelpers.StringComparer.CompareString(_filterText2, "", AppHelpers.EnumLookup.GetInt(319284) <> 0) <> 0 Then
                        ' The heading test runs at the top of each pass, so the cell that produced
                        ' the heading was read on the previous pass, and _currentRow has already
                        ' been stepped once past it.
                        Exit Do
                    End If
                    ' This reads the displayed text of the cell at column sAddress and the current
                    ' _currentRow. Only the column part of the address is kept fixed while the row
                    ' moves.
                    _filterText2 = AppHelpers.SessionState.Clean(AppHelpers.RangeValueReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(sAddress, AppHelpers.IndexBoxer.Box(_currentRow)), Missing.Value), Missing.Value))
                    ' The step comes from EnumLookup(319288). When the loop leaves through Exit
                    ' Do, _currentRow is one step beyond the row whose text became the heading.
                    ' For example, a heading found at row 5 with a step of -1 leaves _currentRow
                    ' at 4.
                    _currentRow = _currentRow + AppHelpers.EnumLookup.GetInt(319288)
                Loop

                ' The horizontal scan starts at the column number converted from StartColumn, and
                ' ColumnLetter turns the counter into a column reference on each pass.
                Dim iFirstCol As Integer = AppHelpers.CodeConverter.ToInteger(StartColumn)
                ' Because i is still 0 here, the inner If yields 1 only when EnumLookup(319292) is
                ' 0. As with the row bound, iLastCol becomes -1 only if the masked
                ' EnumLookup(319296) is also 0; otherwise it is 0.
                Dim iLastCol As Integer = If(If(i = AppHelpers.EnumLookup.GetInt(319292), 1L, 0L) > (CLng(AppHelpers.EnumLookup.GetInt(319296)) And &HFFFFFFFFL), -1, 0)
                ' i is a local, so unlike _currentRow its final position is lost when the method
                ' returns.
                i = iFirstCol
                ' Like the row scan, this ends at the first non-empty text or once i drops below
                ' iLastCol. If every cell on the way is empty, _filterText3 stays "".
                Do While i >= iLastCol
                    ' The third argument of CompareString is EnumLookup(319300) <> 0. Every
                    ' emptiness test in this method follows the same pattern, each with its own
                    ' lookup number.
                    If AppHelpers.StringComparer.CompareString(_filterText3, "", AppHelpers.EnumLookup.GetInt(319300) <> 0) <> 0 Then
                        Exit Do
                    End If
                    ' This reads along the active row: the column comes from ColumnLetter(i) and
                    ' the row stays at iRowIndex.
                    _filterText3 = AppHelpers.SessionState.Clean(AppHelpers.RangeValueReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(i), AppHelpers.IndexBoxer.Box(iRowIndex)), Missing.Value), Missing.Value))
                    ' On Exit Do, i sits one step past the column that supplied the heading. The
                    ' step comes from EnumLookup(319304).
                    i = i + AppHelpers.EnumLookup.GetInt(319304)
                Loop
            Else
                ' In this layout the vertical scan fills _filterText3 instead of _filterText2. The
                ' key lookup further down is therefore driven by the heading found along the
                ' active row.
                Dim iFirstRow As Integer = AppHelpers.CodeConverter.ToInteger(EndColumn)
                ' Same rule as in the first layout: iLastRow is -1 only when the earlier
                ' _currentRow equals EnumLookup(319308) and the masked EnumLookup(319312) is 0;
                ' otherwise it is 0.
                Dim iLastRow As Integer = If(If(_currentRow = AppHelpers.EnumLookup.GetInt(319308), 1L, 0L) > (CLng(AppHelpers.EnumLookup.GetInt(319312)) And &HFFFFFFFFL), -1, 0)
                ' As in the first branch, this overwrites the field that the bound test has just
                ' read.
                _currentRow = iFirstRow
                ' The loop ends when _filterText3 becomes non-empty or when _currentRow drops
                ' below iLastRow.
                Do While _currentRow >= iLastRow
                    If AppHelpers.StringComparer.CompareString(_filterText3, "", AppHelpers.EnumLookup.GetInt(319316) <> 0) <> 0 Then
                        Exit Do
                    End If
                    ' The address pairs the column part kept in sAddress with the current row,
                    ' just as in the first layout's vertical scan. Only the field being filled
                    ' differs.
                    _filterText3 = AppHelpers.SessionState.Clean(AppHelpers.RangeValueReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(sAddress, AppHelpers.IndexBoxer.Box(_currentRow)), Missing.Value), Missing.Value))
                    ' On Exit Do, _currentRow is left one step past the row whose text was taken,
                    ' as in the other layout.
                    _currentRow = _currentRow + AppHelpers.EnumLookup.GetInt(319320)
                Loop

                ' Here the horizontal scan from StartColumn fills _filterText2, the heading the
                ' key lookup uses.
                Dim iFirstCol As Integer = AppHelpers.CodeConverter.ToInteger(StartColumn)
                ' Only one of the two layout branches runs, so i is still 0 here too.
                Dim iLastCol As Integer = If(If(i = AppHelpers.EnumLookup.GetInt(319324), 1L, 0L) > (CLng(AppHelpers.EnumLookup.GetInt(319328)) And &HFFFFFFFFL), -1, 0)
                i = iFirstCol
                ' The loop ends at the first non-empty _filterText2 or when i drops below
                ' iLastCol. A row that is empty all the way leaves the key lookup's heading as "".
                Do While i >= iLastCol
                    If AppHelpers.StringComparer.CompareString(_filterText2, "", AppHelpers.EnumLookup.GetInt(319332) <> 0) <> 0 Then
                        Exit Do
                    End If
                    ' The text read here along row iRowIndex is what the key lookup below filters
                    ' on in this layout.
                    _filterText2 = AppHelpers.SessionState.Clean(AppHelpers.RangeValueReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(ColumnLetter(i), AppHelpers.IndexBoxer.Box(iRowIndex)), Missing.Value), Missing.Value))
                    i = i + AppHelpers.EnumLookup.GetInt(319336)
                Loop
            End If

            ' The key is cleared first so that, if the lookup on the next line throws, a key from
            ' an earlier call cannot survive into this one.
            _currentKey = ""
            ' The filter is built from a fixed prefix, the bare _filterText2 heading and a fixed
            ' suffix, so _filterText3 plays no part in choosing the key. The table name, the
            ' position among the matched rows (EnumLookup(319340)) and the column read all come
            ' from fixed lookups. Which layout ran therefore decides which heading selects the
            ' key.
            _currentKey = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), AppHelpers.ManifestDataHolder.GetString2(36402)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(135783), _filterText2, AppHelpers.ManifestDataHolder.GetString2(12688)))(AppHelpers.EnumLookup.GetInt(319340)), AppHelpers.ManifestDataHolder.GetString2(128439)))

            ' Label6's visibility is set on both paths, so it reflects the key of the latest call
            ' that got this far. A call that exits earlier leaves the label as it was.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(_currentKey), AppHelpers.ManifestDataHolder.GetString2(213846)) Then
                AppHelpers.VisibilitySetter.SetVisible(Label6, AppHelpers.EnumLookup.GetInt(319344) <> 0)
            Else
                AppHelpers.VisibilitySetter.SetVisible(Label6, AppHelpers.EnumLookup.GetInt(319348) <> 0)
            End If

            ' This wrapping comes after the key lookup, which therefore saw the bare heading. The
            ' heading test below and every joined result see the wrapped text. Moving these two
            ' lines above the lookup would put the prefix into the filter.
            _filterText2 = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(444008), _filterText2)
            ' _filterText3 gets its own prefix text, different from the one given to _filterText2.
            _filterText3 = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(444029), _filterText3)

            ' This test runs on the heading, not the key, and comes before every key test. A
            ' heading that matches here always takes this branch, whatever the key is.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_filterText2)), AppHelpers.ManifestDataHolder.GetString2(119540)) Then
                ' When the flag is False, this branch still returns "" but leaves the cell and
                ' Value_frmCtrl unchanged.
                If _isReadOnly Then
                    ' Only this branch passes an item from the archive data to SetCtrl; every
                    ' other branch passes Nothing.
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(119540), AppHelpers.ManifestDataHolder.GetString2(444046), AppHelpers.TableAccess.GetItem(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ArchiveData), AppHelpers.EnumLookup.GetInt(319352)))
                    ' The start position is set on ShowControlForm, not on OpacityForm, which is
                    ' the form actually shown below.
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319356), FormStartPosition))
                    ' Only this branch sets TopMost on the control form.
                    AppHelpers.TopMostSetter.SetTopMost(AppHelpers.FormRegistry.ShowControlForm, AppHelpers.EnumLookup.GetInt(319360) <> 0)
                    ' FormType is set on Frm_Opacity, not on the OpacityForm instance, and must be
                    ' set before ShowDialog. Finally clears it again.
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444046)
                    ' ShowControlForm is only configured in this branch; the modal call is on
                    ' OpacityForm.
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    ' Whatever the dialog left in Value_frmCtrl goes to the address saved in
                    ' _companyName. The target is therefore the cell that was active at the start,
                    ' even if the selection moved while the dialog was open.
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    ' The second comparison is masked to an unsigned 32-bit value. A result of -1
                    ' becomes 4294967295 and counts as greater, so any non-zero compare result can
                    ' pass depending on the bound.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(_currencyCode), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(399735)), AppHelpers.EnumLookup.GetInt(319364) <> 0) = AppHelpers.EnumLookup.GetInt(319368) And
                        (CLng(AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(CObj(Value_frmCtrl))), "", AppHelpers.EnumLookup.GetInt(319372) <> 0)) And &HFFFFFFFFL) > (CLng(AppHelpers.EnumLookup.GetInt(319376)) And &HFFFFFFFFL) Then
                        ' FillSpreadsheetRows receives the picked value after it has reached the
                        ' cell and before the field is cleared. Putting the clear above this call
                        ' would hand it an empty string.
                        FillSpreadsheetRows(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(Value_frmCtrl)))
                    End If
                    ' Clearing here keeps a picked value from leaking into the next call through
                    ' the field.
                    Value_frmCtrl = ""
                End If
                ' "" is returned whether or not the dialog ran, so callers cannot tell a written
                ' cell from a skipped one.
                strResult = ""
                ' Exit Try still passes through Finally, so both forms are disposed and the flag
                ' is reset before "" is returned.
                Exit Try
            End If

            ' Every test below is a substring match and the first match wins. A key that contains
            ' the text of two branches goes to the earlier one, so reordering these blocks changes
            ' behaviour.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(388498))) Then
                ' The array size and every slot index come from EnumLookup. They must agree, or an
                ' assignment throws into the empty Catch and the method returns Nothing.
                Dim parts As String() = New String(AppHelpers.EnumLookup.GetInt(319380) - 1) {}
                ' The heading goes in as wrapped above, so the joined text carries the prefix that
                ' was added after the key lookup.
                parts(AppHelpers.EnumLookup.GetInt(319384)) = _filterText2
                ' The same separator text fills both gaps between the three values.
                parts(AppHelpers.EnumLookup.GetInt(319388)) = AppHelpers.ManifestDataHolder.GetString2(58765)
                parts(AppHelpers.EnumLookup.GetInt(319392)) = _filterText3
                parts(AppHelpers.EnumLookup.GetInt(319396)) = AppHelpers.ManifestDataHolder.GetString2(58765)
                ' The key goes in exactly as read from the table, without the normalization
                ' applied to the copy the test above matched.
                parts(AppHelpers.EnumLookup.GetInt(319400)) = _currentKey
                ' The result is the two headings and the key, with the separator text between
                ' them, in the order the slots are filled.
                strResult = AppHelpers.ArrayJoiner.JoinValues(parts)
                ' Leaving here means no later key test runs, even if this key would also match one
                ' of them.
                Exit Try
            End If

            ' Unlike the test above, this fixed text is not passed through NormalizeKey; only the
            ' key is normalized before Contains.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.ManifestDataHolder.GetString2(129496)) Then
                ' This is the same build as the first join branch, with its own size and slot
                ' lookups. The shape of the result matches as long as those lookups agree.
                Dim parts As String() = New String(AppHelpers.EnumLookup.GetInt(319404) - 1) {}
                parts(AppHelpers.EnumLookup.GetInt(319408)) = _filterText2
                parts(AppHelpers.EnumLookup.GetInt(319412)) = AppHelpers.ManifestDataHolder.GetString2(58765)
                parts(AppHelpers.EnumLookup.GetInt(319416)) = _filterText3
                parts(AppHelpers.EnumLookup.GetInt(319420)) = AppHelpers.ManifestDataHolder.GetString2(58765)
                parts(AppHelpers.EnumLookup.GetInt(319424)) = _currentKey
                strResult = AppHelpers.ArrayJoiner.JoinValues(parts)
                Exit Try
            End If

            ' A key reaching this test contained neither of the two texts tested just above.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.ManifestDataHolder.GetString2(132018)) Then
                Dim parts As String() = New String(AppHelpers.EnumLookup.GetInt(319428) - 1) {}
                parts(AppHelpers.EnumLookup.GetInt(319432)) = _filterText2
                parts(AppHelpers.EnumLookup.GetInt(319436)) = AppHelpers.ManifestDataHolder.GetString2(58765)
                parts(AppHelpers.EnumLookup.GetInt(319440)) = _filterText3
                parts(AppHelpers.EnumLookup.GetInt(319444)) = AppHelpers.ManifestDataHolder.GetString2(58765)
                parts(AppHelpers.EnumLookup.GetInt(319448)) = _currentKey
                strResult = AppHelpers.ArrayJoiner.JoinValues(parts)
                Exit Try
            End If

            ' This test applies neither Normalize to the key nor NormalizeKey to the fixed text,
            ' so both are compared exactly as they stand.
            If AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(_currentKey), AppHelpers.ManifestDataHolder.GetString2(413376)) Then
                If _isReadOnly Then
                    ' The text given to SetCtrl here differs from the text the key was matched
                    ' against. The later picker branches pass the same text they matched.
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132163), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319452), FormStartPosition))
                    ' FormType gets the same shared text as in the heading branch and the next
                    ' several picker branches.
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444046)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    ' The value written is whatever the dialog left in Value_frmCtrl, starting
                    ' from the cell value primed before the scans.
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                ' When _isReadOnly is False, the branch still ends here with "", having neither
                ' shown a dialog nor written the cell.
                strResult = ""
                Exit Try
            End If

            ' Or evaluates all three Contains calls even after the first one matches.
            If AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(_currentKey), AppHelpers.ManifestDataHolder.GetString2(129509)) Or AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(_currentKey), AppHelpers.ManifestDataHolder.GetString2(129912)) Or AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(_currentKey), AppHelpers.ManifestDataHolder.GetString2(129808)) Then
                ' Any of three alternative texts in the key leads to the same joined result.
                Dim parts As String() = New String(AppHelpers.EnumLookup.GetInt(319456) - 1) {}
                parts(AppHelpers.EnumLookup.GetInt(319460)) = _filterText2
                parts(AppHelpers.EnumLookup.GetInt(319464)) = AppHelpers.ManifestDataHolder.GetString2(58765)
                parts(AppHelpers.EnumLookup.GetInt(319468)) = _filterText3
                parts(AppHelpers.EnumLookup.GetInt(319472)) = AppHelpers.ManifestDataHolder.GetString2(58765)
                parts(AppHelpers.EnumLookup.GetInt(319476)) = _currentKey
                strResult = AppHelpers.ArrayJoiner.JoinValues(parts)
                Exit Try
            End If

            ' The key is normalized, but the fixed text is not passed through NormalizeKey.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.ManifestDataHolder.GetString2(132548)) Then
                If _isReadOnly Then
                    ' Here the text given to SetCtrl is the same text the key matched.
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132548), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319480), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444046)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' This branch reloads the cell before opening the dialog, instead of relying only on
            ' the value primed at the start.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.ManifestDataHolder.GetString2(129668)) Then
                ' The emptiness test reads the cell's displayed text through GetText, while the
                ' reload below reads its value through GetValue.
                If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RangeValueReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value))), "", AppHelpers.EnumLookup.GetInt(319484) <> 0) <> 0 Then
                    ' The reloaded value is assigned after Clean, without the AsString conversion
                    ' used when Value_frmCtrl was first primed.
                    Value_frmCtrl = AppHelpers.SessionState.Clean(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value)))
                End If
                ' The reload above runs whether or not _isReadOnly is True. When it is False, no
                ' dialog follows, and Value_frmCtrl keeps the reloaded value past this call
                ' because the clear sits inside this If.
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(129668), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319488), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444046)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' From this branch on, most picker tests compare the normalized key with the fixed
            ' text passed through NormalizeKey.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132630))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132630), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319492), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444046)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' This branch repeats the picker sequence with the shared FormType; only the matched
            ' text and the start-position lookup differ.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132653))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132653), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319496), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444046)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' The matched text is also the first argument to SetCtrl here, and the shared FormType
            ' is used.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132682))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132682), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319500), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444046)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' This is the last branch in this run whose FormType is the shared text; the branches
            ' that follow each set their own.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132701))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132701), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319504), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444046)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' This fixed text is tested again further down against the key after
            ' TextConverter.Normalize. A key that matches here never reaches that later test.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132732))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132732), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319508), FormStartPosition))
                    ' From here through the last picker branch before the next join, each branch
                    ' sets its own FormType text rather than the shared one used above.
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444083)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' This text reappears in a later test on the TextConverter form of the key, which only
            ' keys failing this test can reach.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132763))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132763), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319512), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444138)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' The matched text goes to SetCtrl, and a FormType of its own is set for the dialog.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132810))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132810), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319516), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444209)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' This branch has the same sequence, with its own start-position lookup and FormType
            ' text.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132855))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132855), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319520), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444278)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' Only the matched text, the start-position lookup and the FormType text change from
            ' the branch above.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132892))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132892), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319524), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444339)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' As above, a key containing this text stops here, and no later test is tried.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132927))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132927), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319528), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444398)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' This text is tested again later against the TextConverter form of the key; that
            ' later branch sets the shared FormType instead of this branch's own.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132972))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132972), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319532), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444467)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' This branch has the same picker sequence, with the matched text passed to SetCtrl
            ' and its own FormType.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132997))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132997), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319536), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444516)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' This branch repeats the sequence again, with its own start-position lookup and
            ' FormType text.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(133044))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(133044), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319540), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444587)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' A key reaching this test has failed every earlier test, including the join branches
            ' above.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(133091))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(133091), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319544), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444658)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' This branch has the same structure; only the three varying values differ.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(133146))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(133146), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319548), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444737)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' This is the penultimate branch with its own FormType text.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(133195))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(133195), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319552), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444810)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' This is the last branch with its own FormType text; later picker branches return to
            ' the shared one.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(133252))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(133252), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319556), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444891)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' This join branch tests the fixed text without NormalizeKey, and its result has the
            ' same shape as the earlier join branches.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.ManifestDataHolder.GetString2(130463)) Then
                Dim parts As String() = New String(AppHelpers.EnumLookup.GetInt(319564) - 1) {}
                parts(AppHelpers.EnumLookup.GetInt(319568)) = _filterText2
                parts(AppHelpers.EnumLookup.GetInt(319572)) = AppHelpers.ManifestDataHolder.GetString2(58765)
                parts(AppHelpers.EnumLookup.GetInt(319576)) = _filterText3
                parts(AppHelpers.EnumLookup.GetInt(319580)) = AppHelpers.ManifestDataHolder.GetString2(58765)
                parts(AppHelpers.EnumLookup.GetInt(319584)) = _currentKey
                strResult = AppHelpers.ArrayJoiner.JoinValues(parts)
                Exit Try
            End If

            ' Like the earlier reload branch, this one refreshes Value_frmCtrl from the cell
            ' before the dialog. Here, though, both the emptiness test and the reload read the
            ' value through GetValue, and the reload keeps the AsString conversion.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.ManifestDataHolder.GetString2(133362)) Then
                If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value)))), "", AppHelpers.EnumLookup.GetInt(319588) <> 0) <> 0 Then
                    Value_frmCtrl = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RangeContentReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value))))
                End If
                ' As in that earlier branch, the reload runs even when _isReadOnly is False, and
                ' the field then keeps the cell value after the call.
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(133362), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319592), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444046)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    ' Unlike the other picker branches, an empty result leaves the cell untouched:
                    ' nothing is formatted or written.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(Value_frmCtrl), "", AppHelpers.EnumLookup.GetInt(319596) <> 0) <> 0 Then
                        ' The format is set first, so the value written below goes into a cell
                        ' that already carries it.
                        AppHelpers.NumberFormatSetter.SetFormat(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), AppHelpers.ManifestDataHolder.GetString2(133371))
                        ' The range is fetched once here and reused for the write, while the
                        ' format call above fetched its own range from the same address.
                        Dim targetRange As OWC11.Range = AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value)
                        ' Three fixed slices of Value_frmCtrl are joined with a fixed separator. A
                        ' value shorter than the slice offsets makes Slice throw into the empty
                        ' Catch, after the format has already been changed.
                        Dim dateParts As String() = New String(AppHelpers.EnumLookup.GetInt(319600) - 1) {}
                        ' Both bounds of each slice come from EnumLookup, so which characters of
                        ' the picked value land in each part is fixed, whatever the dialog
                        ' returned.
                        dateParts(AppHelpers.EnumLookup.GetInt(319604)) = AppHelpers.SubstringExtractor.Slice(Value_frmCtrl, AppHelpers.EnumLookup.GetInt(319608), AppHelpers.EnumLookup.GetInt(319612))
                        ' Both separator entries use the same fixed text.
                        dateParts(AppHelpers.EnumLookup.GetInt(319616)) = AppHelpers.ManifestDataHolder.GetString2(3022)
                        dateParts(AppHelpers.EnumLookup.GetInt(319620)) = AppHelpers.SubstringExtractor.Slice(Value_frmCtrl, AppHelpers.EnumLookup.GetInt(319624), AppHelpers.EnumLookup.GetInt(319628))
                        dateParts(AppHelpers.EnumLookup.GetInt(319632)) = AppHelpers.ManifestDataHolder.GetString2(3022)
                        dateParts(AppHelpers.EnumLookup.GetInt(319636)) = AppHelpers.SubstringExtractor.Slice(Value_frmCtrl, AppHelpers.EnumLookup.GetInt(319640), AppHelpers.EnumLookup.GetInt(319644))
                        ' The joined text passes through TextConverter.Normalize before it is
                        ' written, so the cell receives the normalized form rather than the raw
                        ' join.
                        AppHelpers.RangeWriter.SetCellValue(targetRange, Missing.Value, AppHelpers.TextConverter.Normalize(AppHelpers.ArrayJoiner.JoinValues(dateParts)))
                    End If
                    ' The field is cleared whether or not anything was written, but only on the
                    ' path where the dialog ran.
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' Or evaluates both sides, and only the second side passes the key through
            ' TextConverter.Normalize first.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.ManifestDataHolder.GetString2(129776)) Or AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(_currentKey))), AppHelpers.ManifestDataHolder.GetString2(129799)) Then
                ' This is the same join build as the other join branches, each with its own size
                ' and slot lookups.
                Dim parts As String() = New String(AppHelpers.EnumLookup.GetInt(319648) - 1) {}
                parts(AppHelpers.EnumLookup.GetInt(319652)) = _filterText2
                parts(AppHelpers.EnumLookup.GetInt(319656)) = AppHelpers.ManifestDataHolder.GetString2(58765)
                parts(AppHelpers.EnumLookup.GetInt(319660)) = _filterText3
                parts(AppHelpers.EnumLookup.GetInt(319664)) = AppHelpers.ManifestDataHolder.GetString2(58765)
                parts(AppHelpers.EnumLookup.GetInt(319668)) = _currentKey
                strResult = AppHelpers.ArrayJoiner.JoinValues(parts)
                Exit Try
            End If

            ' This join branch is reached only by keys that failed every picker and join test
            ' above it.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.ManifestDataHolder.GetString2(130550)) Then
                Dim parts As String() = New String(AppHelpers.EnumLookup.GetInt(319672) - 1) {}
                parts(AppHelpers.EnumLookup.GetInt(319676)) = _filterText2
                parts(AppHelpers.EnumLookup.GetInt(319680)) = AppHelpers.ManifestDataHolder.GetString2(58765)
                parts(AppHelpers.EnumLookup.GetInt(319684)) = _filterText3
                parts(AppHelpers.EnumLookup.GetInt(319688)) = AppHelpers.ManifestDataHolder.GetString2(58765)
                parts(AppHelpers.EnumLookup.GetInt(319692)) = _currentKey
                strResult = AppHelpers.ArrayJoiner.JoinValues(parts)
                Exit Try
            End If

            ' This is the last join branch; a key that fails it can only end with "" from a later
            ' picker branch or with Nothing.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_currentKey)), AppHelpers.ManifestDataHolder.GetString2(129925)) Then
                Dim parts As String() = New String(AppHelpers.EnumLookup.GetInt(319696) - 1) {}
                parts(AppHelpers.EnumLookup.GetInt(319700)) = _filterText2
                parts(AppHelpers.EnumLookup.GetInt(319704)) = AppHelpers.ManifestDataHolder.GetString2(58765)
                parts(AppHelpers.EnumLookup.GetInt(319708)) = _filterText3
                parts(AppHelpers.EnumLookup.GetInt(319712)) = AppHelpers.ManifestDataHolder.GetString2(58765)
                parts(AppHelpers.EnumLookup.GetInt(319716)) = _currentKey
                strResult = AppHelpers.ArrayJoiner.JoinValues(parts)
                Exit Try
            End If

            ' This repeats a fixed text tested earlier, now against the key after
            ' TextConverter.Normalize, and it sets the shared FormType instead of that earlier
            ' branch's own. Only keys that failed the earlier test get here.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(_currentKey))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132732))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132732), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319720), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444046)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' This branch re-tests another earlier text on the TextConverter form of the key,
            ' again with the shared FormType.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(_currentKey))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132763))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132763), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319724), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444046)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' This is the third re-test of an earlier text, on the TextConverter form of the key.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(_currentKey))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132972))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132972), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319728), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444046)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' From here on the fixed texts are new, and each is tested against the TextConverter
            ' form of the key.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(_currentKey))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(133861))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(133861), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319732), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444046)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' This branch has the same sequence, with its own matched text and start-position
            ' lookup.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(_currentKey))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(133904))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(133904), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319736), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444046)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                strResult = ""
                Exit Try
            End If

            ' This is the final test: a key that fails it leaves strResult unassigned, and the
            ' method returns Nothing.
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(_currentKey))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(133941))) Then
                If _isReadOnly Then
                    AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(133941), AppHelpers.ManifestDataHolder.GetString2(444046), Nothing)
                    AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(319740), FormStartPosition))
                    Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(444046)
                    Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), _companyName, Missing.Value), Missing.Value, Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                ' This is the only branch without Exit Try, because it is the last one. Any test
                ' added below it would also run after this branch matched.
                strResult = ""
            End If
        Catch ex As Exception
        Finally
            ' The reset value comes from EnumLookup(319744), not from whatever the flag held
            ' before this call.
            _isReadOnly = AppHelpers.EnumLookup.GetInt(319744) <> 0
            ' The control form is disposed before the opacity form. Both are disposed even when no
            ' picker branch ran, since they are created on every call.
            AppHelpers.CommandDisposer.DisposeObject(AppHelpers.FormRegistry.ShowControlForm)
            AppHelpers.CommandDisposer.DisposeObject(AppHelpers.FormRegistry.OpacityForm)
            ' FormType is cleared even after join branches and early exits that never set it.
            Frm_Opacity.FormType = ""
        End Try

        ' In Visual Basic, comparing a String with "" using = treats Nothing as equal to "". A
        ' caller checking that way cannot tell an early exit or swallowed failure from a picker
        ' branch; only an Is Nothing test separates them.
        Return strResult
    End Function

End Class
