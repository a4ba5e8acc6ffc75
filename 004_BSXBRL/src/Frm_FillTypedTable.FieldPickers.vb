Imports System.Reflection
Imports App

Partial Public Class Frm_FillTypedTable
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the field type from header cells in the active cell's column and acts on the first
    ''' type that matches. For picker types it opens a dialog, writes the pick into the active
    ''' cell and returns an empty string. For message types it returns the text to show and
    ''' writes nothing. The result is Nothing when the cell type check exits early, when no type
    ''' matches, or when an exception is caught, so callers cannot tell those three cases apart.
    ''' </summary>
    Private Function GetValidationMessage() As String
        ' Every picker branch opens its dialog only while this flag is set. Finally resets it,
        ' so each call has to set it again here before any branch is tested.
        _isDirty = ManifestKeyHolder.GetInt(111392) <> 0
        ' Both forms are created fresh on every call and handed to CommandDisposer in Finally.
        ' Nothing may keep using FormRegistry.ShowControlForm or FormRegistry.OpacityForm
        ' after this function returns.
        FormRegistry.ShowControlForm = New frm_ShowCtlr()
        ' Frm_Opacity is the form that every picker branch below passes to DialogRunner.Run.
        ' frm_ShowCtlr only receives SetCtrl, position and topmost settings. Both constructors run
        ' before Try, so if either one throws, the Finally block does not run. _isDirty then keeps
        ' the value set above, and any form already created is not handed to CommandDisposer.
        FormRegistry.OpacityForm = New Frm_Opacity()
        ' Everything from here to End Try is covered by the Catch and the Finally, including the
        ' early exit. GetValidationMessage is assigned only inside the branches, so any path that
        ' leaves before a branch finishes returns Nothing.
        Try
            ' Leaving here skips every read and write, returns Nothing, and still runs
            ' Finally.
            If RangeRowInfoReader.GetRow(ActiveRangeGetter.GetActiveRange(ExcelObj)) = ManifestKeyHolder.GetInt(111396) Then
                ' Nothing has been written at this point. The sheet flag and Value_frmCtrl have
                ' not been touched either, so this path leaves the sheet as it was. Only the
                ' form-side reset in Finally happens. The row of the active range is compared with
                ' a single held integer, so exactly one row value leads to this exit.
                Exit Function
            End If
            ' The sheet flag is adjusted before any cell is read or written, so every write
            ' below runs with the flag in the state set here.
            If EnabledFlagReader.IsFlagged(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj))) Then
                ' The sheet object is fetched again for the setter instead of reusing the one from
                ' the test. The new state is the held integer compared with zero. Nothing in this
                ' function, Finally included, restores the previous state. The sheet therefore
                ' stays in this state after the call returns, both on success and after a caught
                ' exception.
                SheetProtectionToggler.SetSheetFlag(ComObjectAccess.GetSheetObject(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(111400) <> 0)
            End If
            ' The same active range is read twice with different reference styles. This
            ' address is the write target for every branch, and the second one is parsed for
            ' the column.
            Dim activeRange As OWC11.Range = ActiveRangeGetter.GetActiveRange(ExcelObj)
            ' address is assigned twice further down. The first value is the sliced second
            ' address, and the second value is the part before the separator. Only that second
            ' string reaches FilterBuilder in the header tests.
            Dim address As String
            ' Missing.Value fills the optional COM arguments of GetAddress, so only the
            ' reference style differs from the defaults.
            Dim arg1 As Object = ValueUnwrapper.GetObject(Missing.Value)
            ' Every Missing.Value in this function goes through ValueUnwrapper.GetObject before it
            ' is passed on. That includes the third argument of every GetRange and GetText call
            ' below.
            Dim arg2 As Object = ValueUnwrapper.GetObject(Missing.Value)
            ' The write target's reference style comes from key 111404, and the column-parse
            ' address takes its style from key 111408 further down. Changing either key changes
            ' which string the slicing, the separator search and the companion-cell replacement
            ' work on.
            Dim referenceStyle As Integer = ManifestKeyHolder.GetInt(111404)
            Dim arg3 As Object = ValueUnwrapper.GetObject(Missing.Value)
            ' arg1 to arg4 only number the optional positions around the reference style. They
            ' carry no other meaning and are all filled with the same unwrapped Missing.Value.
            Dim arg4 As Object = ValueUnwrapper.GetObject(Missing.Value)
            ' _sheetName holds the address returned by GetAddress. Every SetCellValue and
            ' SetFormat on the active cell goes through it, and the companion-cell writes
            ' build their target by string replacement on it.
            Me._sheetName = RangeAddressReader.GetAddress(activeRange, arg1, arg2, CType(referenceStyle, OWC11.XlReferenceStyle), arg3, arg4)
            ' Between this read and the first one only GetAddress runs, so both addresses describe
            ' the same active range. They differ only in the reference style passed.
            Dim currentRange As OWC11.Range = ActiveRangeGetter.GetActiveRange(ExcelObj)
            ' The optional arguments are filled again and passed in reverse order. All four
            ' are Missing.Value, so the order makes no difference.
            arg4 = ValueUnwrapper.GetObject(Missing.Value)
            arg3 = ValueUnwrapper.GetObject(Missing.Value)
            ' CType to OWC11.XlReferenceStyle in the call does not check that the held integer is
            ' a defined member of that enumeration, so the integer is passed to GetAddress as it
            ' stands.
            Dim referenceStyle2 As Integer = ManifestKeyHolder.GetInt(111408)
            arg2 = ValueUnwrapper.GetObject(Missing.Value)
            arg1 = ValueUnwrapper.GetObject(Missing.Value)
            ' Drops a fixed-length prefix from the second address before it is split into the
            ' part before the separator and the part after it.
            address = StringSlicer.Substring(RangeAddressReader.GetAddress(currentRange, arg4, arg3, CType(referenceStyle2, OWC11.XlReferenceStyle), arg2, arg1), ManifestKeyHolder.GetInt(111412))
            ' This must run before the next line, which cuts address down and removes the text
            ' after the separator that this parse reads.
            Dim columnNumber As Integer = CodeConverter.ToNumber(StringSlicer.Substring(address, CharIndexFinder.Find(address, ManifestDataHolder.GetString2(58819)) + ManifestKeyHolder.GetInt(111416)))
            ' From here on, address holds only the part before the separator. FilterBuilder
            ' joins it with a header row key to reach the header cell of the same column.
            address = SubstringExtractor.Cut(address, ManifestKeyHolder.GetInt(111420), IndexFinder.IndexOf(address, ManifestDataHolder.GetString2(58819)))
            ' Cleared first, so a failure while reading the cell does not leave the previous
            ' call's value in place.
            Value_frmCtrl = ""
            ' Preloads the cell's current value. After a dialog closes, whatever Value_frmCtrl
            ' holds is written back, so if nothing replaces it meanwhile, the cell receives
            ' its own value again.
            Value_frmCtrl = StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value))))))

            ' Branches are tested in order and the first match wins. This first test needs a
            ' full match, while most later ones only need the key to be contained in the
            ' header text. A header that contains several keys therefore goes to the earliest
            ' branch listing one of them, and reordering branches changes which dialog opens.
            ' Each test reads the header cell from the sheet again.
            If Checks.IsMatch(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(131552)) Then
                ' The flag check sits inside the matched branch, so with the flag clear this
                ' branch still claims the column and returns an empty string without opening a
                ' dialog or writing anything. None of the later tests run in that case.
                If _isDirty Then
                    ' ShowControlForm is only configured here. The dialog actually run is
                    ' OpacityForm, and its FormType must be set before DialogRunner.Run.
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(119540), ManifestDataHolder.GetString2(131601), TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ArchiveData), ManifestDataHolder.GetString2(119540)))
                    ' Each picker branch reads its own position key, here 111424, so the branches
                    ' can place the dialog differently even though they all reuse the same form
                    ' instance. CType does not check that the integer is a defined
                    ' FormStartPosition member.
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111424), FormStartPosition))
                    ' Only the first three picker branches set topmost. The later ones show
                    ' the form with whatever topmost state it was created with.
                    TopMostSetter.SetTopMost(FormRegistry.ShowControlForm, ManifestKeyHolder.GetInt(111428) <> 0)
                    ' FormType is reached through the class name, so it is a Shared member seen by
                    ' every Frm_Opacity instance, not only the one in FormRegistry. Every picker
                    ' branch assigns the same key 131601 to it, and Finally sets it back to an
                    ' empty string.
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    ' The DialogResult is not checked, so the cell is written however the
                    ' dialog was closed.
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' The write target is _sheetName, which is the address built with the first
                    ' reference style, not the sliced address used for header lookups. The value
                    ' written is whatever Value_frmCtrl holds once Run returns. If nothing changed
                    ' it during the dialog, that is the preloaded cell value.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    ' And does not short-circuit, so both comparisons are always evaluated.
                    ' The sheet lookup runs only for the matching report type and a non-empty
                    ' pick.
                    If App.StringComparer.CompareString(TextNormalizer.Normalize(_reportType), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(126245)), ManifestKeyHolder.GetInt(111432) <> 0) = ManifestKeyHolder.GetInt(111436) And App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(Value_frmCtrl)), "", ManifestKeyHolder.GetInt(111440) <> 0) <> ManifestKeyHolder.GetInt(111444) Then
                        ' The sheet search runs after the cell write, so the pick is already in
                        ' the cell whatever FindSheetByName does. The report-type comparison
                        ' normalizes both sides. The two CompareString results are checked against
                        ' held integers from keys 111436 and 111444, not against a literal zero.
                        FindSheetByName(TextNormalizer.Normalize(StringConverter2.AsString(Value_frmCtrl)))
                    End If
                    ' Cleared after each write so that a later call does not carry this pick
                    ' into another cell.
                    Value_frmCtrl = ""
                End If
                ' An empty string tells the caller that the column was handled here and there
                ' is no message to show.
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(131630))) Then
                ' This test applies StringMatcher.Contains to the normalized header text and the
                ' normalized key. The first branch used Checks.IsMatch against the key as stored.
                ' A header that passes the full-match test never reaches this one.
                If _isDirty Then
                    ' This picker reads from the ReportData table, where the first branch used
                    ' ArchiveData.
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(131723), ManifestDataHolder.GetString2(131601), TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ReportData), ManifestDataHolder.GetString2(131723)))
                    ' Position and topmost come from keys 111448 and 111452, which are separate
                    ' from the first branch's keys. The two dialogs can therefore differ in
                    ' placement even though the same form objects are reused.
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111448), FormStartPosition))
                    TopMostSetter.SetTopMost(FormRegistry.ShowControlForm, ManifestKeyHolder.GetInt(111452) <> 0)
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    ' Run is called on OpacityForm, and both writes below run only after it
                    ' returns. The active cell and its companion cell are therefore both updated
                    ' after the dialog has closed, not while it is open.
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' The main cell is written before the lookup below. If the lookup fails,
                    ' the pick stays in the cell and the companion cell keeps its old content.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), TextConverter.Normalize(Value_frmCtrl))
                    ' The format is applied after the value has been written, so it applies to
                    ' the normalized pick.
                    NumberFormatSetter.SetFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(131752))
                    ' The companion cell's address comes from replacing one substring of
                    ' _sheetName with another. Its value is the related column of the
                    ' ReportData row selected by matching the pick against the key column.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), StringReplacer.Replace(_sheetName, ManifestDataHolder.GetString2(43489), ManifestDataHolder.GetString2(43513)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ReportData), ManifestDataHolder.GetString2(131723)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(131761), Value_frmCtrl, ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(111456)), ManifestDataHolder.GetString2(131780))))
                    ' This line is reached only when the lookup found a row at index key 111456
                    ' and the companion write succeeded. On failure the exception skips this
                    ' clear, and Value_frmCtrl keeps the pick until the next call empties it
                    ' before preloading.
                    Value_frmCtrl = ""
                End If
                ' The empty string is assigned whether or not the flag allowed the dialog, so the
                ' caller treats this column as handled in both cases.
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(131803))) Then
                ' Key 131803 is tested only after the two previous tests fail. A header containing
                ' both this key and 131630 therefore opens the previous branch's dialog, never
                ' this one.
                If _isDirty Then
                    ' This uses the same ReportData table as the branch above but passes a
                    ' different control key to the dialog.
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(131888), ManifestDataHolder.GetString2(131601), TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ReportData), ManifestDataHolder.GetString2(131723)))
                    ' Position and topmost for this dialog come from keys 111460 and 111464, again
                    ' separate from the two branches above.
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111460), FormStartPosition))
                    TopMostSetter.SetTopMost(FormRegistry.ShowControlForm, ManifestKeyHolder.GetInt(111464) <> 0)
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' Unlike the branch above, the pick is written to the active cell without
                    ' TextConverter.Normalize. As there, this happens before the companion lookup,
                    ' so a failed lookup leaves the pick in place and the companion cell
                    ' unchanged.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    ' The two substrings are swapped compared with the branch above, so this
                    ' write targets a different companion cell than that branch does.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), StringReplacer.Replace(_sheetName, ManifestDataHolder.GetString2(43513), ManifestDataHolder.GetString2(43489)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ReportData), ManifestDataHolder.GetString2(131723)), FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(131917), Value_frmCtrl, ManifestDataHolder.GetString2(12688)))(ManifestKeyHolder.GetInt(111468)), ManifestDataHolder.GetString2(131944))))
                    ' Here the format goes on the companion cell, whereas the branch above
                    ' formats the active cell.
                    NumberFormatSetter.SetFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), StringReplacer.Replace(_sheetName, ManifestDataHolder.GetString2(43513), ManifestDataHolder.GetString2(43489)), ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(131752))
                    ' This line is reached only when the lookup found a row at index key 111468
                    ' and both the companion write and its format call succeeded. Otherwise
                    ' Value_frmCtrl keeps the pick until the next call clears it.
                    Value_frmCtrl = ""
                End If
                ' Like the two pickers above, this branch reports the column as handled with an
                ' empty string, even when the flag kept the dialog closed.
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(StringConverter2.AsString(KeyConverter.ToKey(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value))))))), ManifestDataHolder.GetString2(130619)) Then
                ' A message branch returns the held text and leaves the cell and Value_frmCtrl
                ' untouched, and the sheet flag stays as it was set above. The preload is cleared
                ' only at the start of the next call. This test reads the header through
                ' RangeContentReader.GetValue, the underlying value, where its neighbours read the
                ' displayed text through RangeValueReader.GetText. Its key is not normalized
                ' either.
                GetValidationMessage = ManifestDataHolder.GetString2(131959)
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(129496)) Then
                ' The message is the text of the first header row's cell in this column, so it
                ' changes with the column and is not a fixed string.
                GetValidationMessage = StringConverter.ToText(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(12221)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(132018)) Then
                ' The test above this message and this one read the header from row key 128674,
                ' and every later test does the same. Key 132018 is compared with the normalized
                ' header text but is passed as stored, without TextNormalizer.NormalizeKey.
                GetValidationMessage = ManifestDataHolder.GetString2(132037)
            ElseIf StringMatcher.Contains(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))), ManifestDataHolder.GetString2(132098)) Then
                ' In the test above, the header text skips TextNormalizer.Normalize, so it is
                ' compared with key 132098 exactly as StringConverter2.AsString returns it. The
                ' surrounding tests compare normalized text instead.
                If _isDirty Then
                    ' No data table is passed, so the dialog for this type gets nothing to
                    ' look up from.
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132163), ManifestDataHolder.GetString2(131601), Nothing)
                    ' Position key 111472. No data table reaches the dialog, so anything it offers
                    ' has to come from the control key and the form type alone.
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111472), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    ' Run blocks until the dialog closes. The single write below uses whatever
                    ' Value_frmCtrl holds at that moment.
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    ' This picker has no lookup and no second write, so the clear follows the
                    ' single cell write directly.
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))), ManifestDataHolder.GetString2(132204)) Then
                ' As in the branch above, the header text is not normalized before the Contains
                ' test with key 132204. The key handed to SetCtrl below is a different stored key,
                ' 132295, given in its normalized form.
                If _isDirty Then
                    ' SetCtrl receives the normalized key, which is the same form the test
                    ' above matches against.
                    FormRegistry.ShowControlForm.SetCtrl(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132295)), ManifestDataHolder.GetString2(131601), Nothing)
                    ' Position key 111476, with no table passed, like the branch above.
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111476), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    ' The clear runs right after the write, so an exception in the write skips it
                    ' and the value stays until the next call's reset.
                    Value_frmCtrl = ""
                End If
                ' The empty result marks the column as handled whether or not the dialog opened.
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))), ManifestDataHolder.GetString2(129509)) Then
                ' Message branch for key 129509. The header text and the key are both compared
                ' without normalization here.
                GetValidationMessage = ManifestDataHolder.GetString2(132362)
            ElseIf StringMatcher.Contains(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))), ManifestDataHolder.GetString2(129912)) Or StringMatcher.Contains(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))), ManifestDataHolder.GetString2(129808)) Then
                ' Either key 129912 or key 129808 selects the same message, 132411. Because Or
                ' does not short-circuit, the header cell is read twice even when the first
                ' Contains already matched.
                GetValidationMessage = ManifestDataHolder.GetString2(132411)
            ElseIf StringMatcher.Contains(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))), ManifestDataHolder.GetString2(132478)) Then
                ' Key 132478 returns message 132513. Like the two branches above, this one matches
                ' the raw header text.
                GetValidationMessage = ManifestDataHolder.GetString2(132513)
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(132548)) Then
                ' From this test on, the header text goes through TextNormalizer.Normalize again,
                ' while key 132548 is used as stored in both the test and SetCtrl.
                If _isDirty Then
                    ' The key given to SetCtrl is the same key the test matched. Keep the two
                    ' in step when changing either one.
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132548), ManifestDataHolder.GetString2(131601), Nothing)
                    ' Position key 111480. Apart from its keys, this branch runs the same steps as
                    ' the plain pickers further down.
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111480), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    ' Cleared only on the flag-set path. With the flag clear, the preload from the
                    ' top stays in Value_frmCtrl until the next call.
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132581))) Then
                ' Both the test and SetCtrl use the normalized form of key 132581, so the dialog
                ' receives the same string the header was matched against.
                If _isDirty Then
                    FormRegistry.ShowControlForm.SetCtrl(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132581)), ManifestDataHolder.GetString2(131601), Nothing)
                    ' Position key 111484.
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111484), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                ' An empty result, as in every picker branch.
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(129668)) Then
                ' Only a non-empty cell replaces the preload. The check looks at the displayed
                ' text, but the stored value is the cell's underlying value.
                If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), "", ManifestKeyHolder.GetInt(111488) <> 0) <> 0 Then
                    ' The value is stored exactly as SessionState.Clean returns it, without
                    ' StringConverter2.AsString. The later preloading branch converts the value
                    ' before storing it.
                    Value_frmCtrl = SessionState.Clean(ValueUnwrapper.GetObject(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)))))
                End If
                ' The preload above runs even when the flag is clear, but without the flag
                ' nothing is written to the cell.
                If _isDirty Then
                    ' This preload decides what gets written back if the dialog leaves
                    ' Value_frmCtrl alone. For a cell with non-empty displayed text, that is the
                    ' freshly read underlying value. For empty text, the top-of-function preload
                    ' stays, already converted by StringConverter2.AsString.
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(129668), ManifestDataHolder.GetString2(131601), Nothing)
                    ' Position key 111492. Keys for the next run of branches continue from here in
                    ' steps of four.
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111492), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    ' The clear follows the write, so a value loaded by the preload above does not
                    ' survive into the next call through this path.
                    Value_frmCtrl = ""
                End If
                ' The column counts as handled even when the flag is clear and only the preload
                ' ran.
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132630))) Then
                ' This branch and the sixteen after it, ending with key 133252, all test against
                ' the normalized key while SetCtrl receives the key as stored.
                If _isDirty Then
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132630), ManifestDataHolder.GetString2(131601), Nothing)
                    ' Position keys in this run go up by four from branch to branch, from 111496
                    ' here to 111560 in the last branch of the run.
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111496), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' Nothing in this function reassigns _sheetName after the top, so every picker
                    ' writes back to the cell that was active when the call started.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132653))) Then
                ' A column has to pass through sixteen tests to get here, this one included. The
                ' two-key Or test reads twice, so the header has been read from the sheet
                ' seventeen times by now.
                If _isDirty Then
                    ' The third argument is Nothing, so unlike the first three pickers no
                    ' DataTable from ArchiveData or ReportData is passed to the control.
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132653), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111500), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    ' pFrm is assigned in every picker branch but read nowhere, so this clear runs
                    ' however the dialog was closed.
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132682))) Then
                ' This is the seventeenth test and the eighteenth header read of the call. Every
                ' test rebuilds the header address with FilterBuilder and fetches the worksheet
                ' again.
                If _isDirty Then
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132682), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111504), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' The write passes Value_frmCtrl as it is, with no TextConverter.Normalize and
                    ' no number format. Only the second and third branches and the splitting
                    ' branch shape the written value.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132701))) Then
                ' If one header contains both key 132701 and a later key of this run, and no
                ' earlier key, this branch wins and the later dialog never opens.
                If _isDirty Then
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132701), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111508), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    ' The clear keeps this pick from reaching any other cell, since the next call
                    ' preloads again before any write.
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132732))) Then
                ' Key 132732 is tested only if none of the nineteen earlier tests matched, so its
                ' dialog opens only for headers without any of those earlier keys.
                If _isDirty Then
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132732), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111512), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    ' Run blocks until the dialog closes. The write below then runs with whatever
                    ' Value_frmCtrl holds at that moment.
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132763))) Then
                ' Key 132763. As in the rest of this run, SetCtrl receives the stored key, not the
                ' normalized one the test used.
                If _isDirty Then
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132763), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111516), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' If this write throws, the clear below is skipped and the Catch returns
                    ' Nothing, with no empty string for the caller.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132810))) Then
                ' Key 132810 is the twenty-first test. A header that reaches it has been read
                ' twenty-two times.
                If _isDirty Then
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132810), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111520), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' The same write as the other plain pickers, aimed at the _sheetName cell with
                    ' the unwrapped Missing.Value as the second argument.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132855))) Then
                ' Position for this dialog comes from key 111524, which is read fresh on every
                ' call.
                If _isDirty Then
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132855), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111524), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' Each plain picker writes one cell only. No companion cell is touched in this
                    ' run.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132892))) Then
                ' Key 132892. The test normalizes both the header text and the key before
                ' Contains.
                If _isDirty Then
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132892), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111528), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' The value written is what Value_frmCtrl holds after Run. If the dialog
                    ' leaves it unchanged, that is the preload from the top.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132927))) Then
                ' Key 132927, with position key 111532 below.
                If _isDirty Then
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132927), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111532), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' After this write the branch clears Value_frmCtrl and returns an empty
                    ' string, like every flag-set picker in this run.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132972))) Then
                ' Key 132972 is the twenty-fifth test, at the twenty-sixth header read of the
                ' call.
                If _isDirty Then
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132972), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111536), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' The write target is rebuilt from ExcelObj and _sheetName here, not cached
                    ' across branches.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132997))) Then
                ' Key 132997. A header containing both this key and 132972 already went to the
                ' branch above.
                If _isDirty Then
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132997), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111540), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' As in the other plain pickers, the written value is neither normalized nor
                    ' formatted.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(133044))) Then
                ' Key 133044, position key 111544.
                If _isDirty Then
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(133044), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111544), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' If the flag is clear, this write never happens and the cell keeps its
                    ' content.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(133091))) Then
                ' Key 133091 is the twenty-eighth test.
                If _isDirty Then
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(133091), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111548), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' The write uses the same _sheetName as every other branch, so the target does
                    ' not depend on which key matched.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(133146))) Then
                ' Key 133146, position key 111552.
                If _isDirty Then
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(133146), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111552), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' The clear right after the write leaves Value_frmCtrl empty for any code that
                    ' reads it after this call returns.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(133195))) Then
                ' Key 133195 is the thirtieth test, at the thirty-first header read.
                If _isDirty Then
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(133195), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111556), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' This is the same single-cell write as the rest of this run.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(133252))) Then
                ' Key 133252 ends the run of seventeen pickers that began with key 132630. Its
                ' position key, 111560, is the last of the step-four sequence.
                If _isDirty Then
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(133252), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111560), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' After this branch the tests switch back to a message branch before the
                    ' splitting picker.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(130463)) Then
                ' This is the thirty-second test and the thirty-third header read. A message
                ' branch writes nothing and leaves the preload in Value_frmCtrl.
                GetValidationMessage = ManifestDataHolder.GetString2(133303)
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(129940))) Then
                ' A non-empty cell value is copied into Value_frmCtrl before the dialog opens,
                ' following the same rule as the earlier preloading branch.
                If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)))))), "", ManifestKeyHolder.GetInt(111564) <> 0) <> 0 Then
                    ' Here both the emptiness check and the stored value come from
                    ' RangeContentReader.GetValue. The earlier preloading branch checked the
                    ' displayed text instead. The stored value is also converted with
                    ' StringConverter2.AsString.
                    Value_frmCtrl = StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value))))))
                End If
                ' The preload above runs whatever the flag says. With the flag clear, this branch
                ' only returns an empty string.
                If _isDirty Then
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(133362), ManifestDataHolder.GetString2(131601), Nothing)
                    ' Position key 111568. The control key given to SetCtrl is 133362, a different
                    ' stored key from the 129940 used in the test.
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111568), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    ' Run blocks until the dialog closes. The emptiness check below then decides
                    ' whether the cell is touched at all.
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' Unlike the other pickers, an empty result leaves the cell untouched
                    ' instead of writing an empty value into it.
                    If App.StringComparer.CompareString(StringConverter2.AsString(Value_frmCtrl), "", ManifestKeyHolder.GetInt(111572) <> 0) <> 0 Then
                        ' The format is applied before the value is written, so the written
                        ' text is shown in that format.
                        NumberFormatSetter.SetFormat(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ManifestDataHolder.GetString2(133371))
                        ' The range is fetched after the format call, so it points at the same
                        ' _sheetName cell whose format was just set.
                        Dim targetRange As OWC11.Range = RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value))
                        ' The unwrapped Missing.Value fills SetCellValue's second argument, as in
                        ' every other write in this function.
                        Dim missingArg As Object = ValueUnwrapper.GetObject(Missing.Value)
                        ' VB array bounds are inclusive, so subtracting one gives exactly the
                        ' element count taken from the holder.
                        Dim parts As String() = New String(ManifestKeyHolder.GetInt(111576) - 1) {}
                        ' Three pieces are cut from fixed positions of the pick, with the same
                        ' separator placed between them. The pick must be long enough for
                        ' every cut. The five slot indices must be distinct and inside the
                        ' array, or one slot is overwritten and another is left Nothing.
                        parts(ManifestKeyHolder.GetInt(111580)) = SubstringExtractor.Cut(Value_frmCtrl, ManifestKeyHolder.GetInt(111584), ManifestKeyHolder.GetInt(111588))
                        ' The separator string 3022 goes into slot 111592 here and into slot
                        ' 111608 below, so both gaps between the three pieces hold identical text.
                        parts(ManifestKeyHolder.GetInt(111592)) = ManifestDataHolder.GetString2(3022)
                        ' If a cut throws because the pick is too short, the Catch takes over. The
                        ' cell then keeps the format applied above but not the joined value.
                        parts(ManifestKeyHolder.GetInt(111596)) = SubstringExtractor.Cut(Value_frmCtrl, ManifestKeyHolder.GetInt(111600), ManifestKeyHolder.GetInt(111604))
                        parts(ManifestKeyHolder.GetInt(111608)) = ManifestDataHolder.GetString2(3022)
                        ' The third piece takes slot 111612. The joined order of the pieces and
                        ' separators follows the five slot keys, not the order of these lines.
                        parts(ManifestKeyHolder.GetInt(111612)) = SubstringExtractor.Cut(Value_frmCtrl, ManifestKeyHolder.GetInt(111616), ManifestKeyHolder.GetInt(111620))
                        ' The joined text is normalized before it reaches the cell.
                        RangeWriter.SetCellValue(targetRange, missingArg, TextConverter.Normalize(ArrayJoiner.JoinValues(parts)))
                    End If
                    ' This clear runs whether or not the write happened, so an empty pick leaves
                    ' nothing behind either.
                    Value_frmCtrl = ""
                End If
                ' An empty result, even when the cell was left untouched because the pick was
                ' empty.
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(129776)) Or StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(129799)) Then
                ' Or evaluates both tests, so the header cell is read twice here as well.
                GetValidationMessage = ManifestDataHolder.GetString2(133388)
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(130550)) Then
                ' Key 130550 is matched as stored, without NormalizeKey, against the normalized
                ' header. It returns message 133451.
                GetValidationMessage = ManifestDataHolder.GetString2(133451)
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), ManifestDataHolder.GetString2(129925)) Then
                ' Key 129925 returns message 133504 and is also compared without NormalizeKey.
                GetValidationMessage = ManifestDataHolder.GetString2(133504)
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(133545))) Then
                ' From key 133545 on, the message tests pass their keys through NormalizeKey
                ' before Contains.
                GetValidationMessage = ManifestDataHolder.GetString2(133602)
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(133653))) Then
                ' Key 133653 returns message 133710.
                GetValidationMessage = ManifestDataHolder.GetString2(133710)
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(133761))) Then
                ' Key 133761 returns message 133802. It is the last message branch before the
                ' final run of pickers.
                GetValidationMessage = ManifestDataHolder.GetString2(133802)
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(133861))) Then
                ' The plain picker branches from here to the end differ only in their key. The
                ' test key and the key given to SetCtrl must stay the same in each one.
                If _isDirty Then
                    ' This is the first of the twelve pickers that end the chain. A header gets
                    ' here only after forty-two reads. The test normalizes key 133861, while
                    ' SetCtrl gets it as stored.
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(133861), ManifestDataHolder.GetString2(131601), Nothing)
                    ' The position keys of this final run are 111636 to 111680, in steps of four.
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111636), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    ' Run blocks until the dialog closes. The write below uses the value present
                    ' at that moment.
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    ' The clear follows the write, as in every plain picker.
                    Value_frmCtrl = ""
                End If
                ' The column counts as handled whether or not the flag let the dialog open.
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(133904))) Then
                If _isDirty Then
                    ' Key 133904 is used as stored in SetCtrl, while the test above compared its
                    ' normalized form.
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(133904), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111640), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' The write targets the _sheetName cell, with no format or normalization
                    ' applied.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(133941))) Then
                If _isDirty Then
                    ' Key 133941 is the last key in this run passed to SetCtrl as stored.
                    FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(133941), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111644), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' If this write throws, Catch returns Nothing and the clear below is skipped.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(133978))) Then
                If _isDirty Then
                    ' From this branch on, SetCtrl receives the normalized key, matching the
                    ' normalized form used in the test.
                    FormRegistry.ShowControlForm.SetCtrl(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(133978)), ManifestDataHolder.GetString2(131601), Nothing)
                    ' Position key 111648.
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111648), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' The same single-cell write-back of Value_frmCtrl as in the pickers above.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134003))) Then
                If _isDirty Then
                    ' Key 134003. A header containing it together with 133978 went to the branch
                    ' above.
                    FormRegistry.ShowControlForm.SetCtrl(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134003)), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111652), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' The clear after this write mirrors every other picker.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134026))) Then
                If _isDirty Then
                    ' Key 134026, position key 111656.
                    FormRegistry.ShowControlForm.SetCtrl(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134026)), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111656), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' The written value is taken unchanged from Value_frmCtrl after the dialog.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134075))) Then
                If _isDirty Then
                    ' Key 134075 is the forty-sixth test, at the forty-eighth header read.
                    FormRegistry.ShowControlForm.SetCtrl(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134075)), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111660), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' Same write-back as above.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134104))) Then
                If _isDirty Then
                    ' Key 134104, position key 111664.
                    FormRegistry.ShowControlForm.SetCtrl(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134104)), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111664), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' The target cell is the same _sheetName cell used by every branch.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134161))) Then
                If _isDirty Then
                    ' Key 134161, position key 111668.
                    FormRegistry.ShowControlForm.SetCtrl(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134161)), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111668), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' The written value is not normalized or formatted.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134176))) Then
                If _isDirty Then
                    ' Key 134176 is the forty-ninth test.
                    FormRegistry.ShowControlForm.SetCtrl(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134176)), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111672), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' The clear after this write keeps the pick out of later calls.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134209))) Then
                If _isDirty Then
                    ' Key 134209, position key 111676.
                    FormRegistry.ShowControlForm.SetCtrl(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134209)), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111676), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' Same single write as the other pickers of this run.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                GetValidationMessage = ""
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(KeyConverter.ToKey(RangeValueReader.GetText(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(address, ManifestDataHolder.GetString2(128674)), ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134244))) Then
                If _isDirty Then
                    ' Key 134244 is the fifty-first and last test. A header that fails it has been
                    ' read fifty-three times, no branch assigns a result, and the call returns
                    ' Nothing.
                    FormRegistry.ShowControlForm.SetCtrl(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134244)), ManifestDataHolder.GetString2(131601), Nothing)
                    FormStartPositionSetter.SetPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(111680), FormStartPosition))
                    Frm_Opacity.FormType = ManifestDataHolder.GetString2(131601)
                    Dim pFrm As DialogResult = DialogRunner.Run(FormRegistry.OpacityForm)
                    ' The final picker writes back exactly as the others do.
                    RangeWriter.SetCellValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), _sheetName, ValueUnwrapper.GetObject(Missing.Value)), ValueUnwrapper.GetObject(Missing.Value), Value_frmCtrl)
                    Value_frmCtrl = ""
                End If
                ' This is the last assignment on the matched path. After End If, only Finally
                ' runs.
                GetValidationMessage = ""
            End If
        Catch ex As Exception
            ' Any failure in reading, picking or writing ends up here. Cells that were already
            ' written stay written, and the function returns Nothing.
            ErrorLogger.LogException(ex)
            ' If Recover itself throws, Finally still runs, but that exception leaves the function
            ' instead of a Nothing result.
            ErrorHandler.Recover()
        Finally
            ' Finally also runs after the early Exit Function, so on every path the flag is
            ' reset and both forms are handed to CommandDisposer.
            _isDirty = ManifestKeyHolder.GetInt(111684) <> 0
            ' ShowControlForm is handed over first, then OpacityForm. The registry fields are not
            ' reassigned here, so they keep pointing at the handed-over forms until the next call
            ' creates new ones.
            CommandDisposer.DisposeForm(FormRegistry.ShowControlForm)
            ' If handing over ShowControlForm throws, this line and the FormType reset below are
            ' skipped, because Finally has no inner Try of its own.
            CommandDisposer.DisposeForm(FormRegistry.OpacityForm)
            ' Cleared so that a later OpacityForm run does not start with this call's form
            ' type.
            Frm_Opacity.FormType = ""
        End Try
    End Function
End Class
