' Fills the active spreadsheet cell according to text found in two helper cells whose addresses
' are built from the active cell's own address, and hosts several event handlers for the form.
' ComputeTupleValue tests the helper texts against a fixed sequence of keys, and the first match
' decides the outcome. Some branches return a fixed or copied string and leave the cell alone. The
' others open the Frm_Opacity dialog, then write the shared field Value_frmCtrl into the cell
' after it closes and return an empty string. Both dialog objects are created fresh on each call
' and disposed in Finally, with _isReady raised while the call runs. The handlers respond to a
' category choice, a refresh, a key press and a form action by handing work to helper routines
' that share ExcelObj and AppHelpers.AppSettings.
Partial Public Class frm_FillTouple
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The caller can tell outcomes apart by the result. Nothing means the early row exit or a
    ''' caught exception. An empty string means a dialog branch handled the cell itself. Any other
    ''' string is a value chosen by the matching key, and the cell is not written.
    ''' </summary>
    Private Function ComputeTupleValue() As String

        ' _isReady is raised before any other step and lowered in Finally, so it is True for the
        ' whole of this call, including while a dialog is open.
        _isReady = True
        frm_ShowCtlr = New frm_ShowCtlr
        Frm_Opacity = New Frm_Opacity
        Try
            ' When the active cell sits on the row given by this lookup, the function leaves
            ' before any address work, returning Nothing. Finally still runs and disposes the two
            ' dialogs created just above.
            If AppHelpers.RangeRowInfoReader.GetRow(ExcelObj.ActiveCell) = AppHelpers.EnumLookup.GetInt(282432) Then
                Exit Function
            End If

            ' This is the same sheet check and Globals_IsProtectSheet call that HandleRefreshClick
            ' makes, done here before any cell is read or written.
            If Global_IsAllSheetProtect(ExcelObj.ActiveSheet.Name) Then
                Globals_IsProtectSheet(ExcelObj.ActiveSheet.Name, True)
            End If

            ' _rangeReference keeps the full A1 address of the active cell. Every write-back in
            ' the branches below targets this address, not whichever cell happens to be active
            ' later.
            _rangeReference = ExcelObj.ActiveCell.Address(, , OWC11.XlReferenceStyle.xlA1)
            ' address keeps only the part of the active cell's address after a fixed count of
            ' leading characters. Lines below trim it again to a prefix that is later joined with
            ' fixed suffixes to reach the helper cells.
            Dim address As String = ExcelObj.ActiveCell.Address(, , OWC11.XlReferenceStyle.xlA1).Substring(AppHelpers.EnumLookup.GetInt(282448))
            Dim lastColumnNumber As Integer = MyCommon.checkNumberCol(address.Substring(InStr(address, AppHelpers.ManifestDataHolder.GetString2(58819)) + AppHelpers.EnumLookup.GetInt(282452)))
            ' Mid counts from 1 while IndexOf counts from 0, so the length passed equals the
            ' number of characters that come before the separator. If the separator is absent,
            ' IndexOf gives -1 and Mid raises an exception, which the Catch shows as a message.
            address = Mid(address, AppHelpers.EnumLookup.GetInt(282456), address.IndexOf(AppHelpers.ManifestDataHolder.GetString2(58819)))
            Value_frmCtrl = ""
            ' Value_frmCtrl is seeded with the cell's current value. The function itself does not
            ' change the field between this seed and a write-back, so if nothing else changes it,
            ' the old value is written back unchanged.
            Value_frmCtrl = MyCommon.RemoveLastslash(MyCommon.NVL2(ExcelObj.ActiveSheet.Range(_rangeReference).Value))

            With ExcelObj.ActiveSheet
                ' VB Or evaluates both operands, so both helper cells are read even when the first
                ' test already matches. The branch order below matters: a helper text that
                ' contains several keys is handled by the first branch that tests for one of them.
                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.ManifestDataHolder.GetString2(119540)) _
                Or MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(12221)).Value))).Contains(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(403110))) Then
                    ' SetCtrl reads _resultDataSet.Tables(0), so the data set must be loaded
                    ' first. If it is not, the Catch below shows the error to the user, the cell
                    ' is left unchanged and the function returns Nothing.
                    If _isReady Then
                        'フォーム表示　連結個別
                        frm_ShowCtlr.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(119540), AppHelpers.ManifestDataHolder.GetString2(413357), _resultDataSet.Tables(0))
                        ' The frm_ShowCtlr instance is prepared, but Frm_Opacity is the form
                        ' actually shown. Its FormType must be set before ShowDialog, which blocks
                        ' until the dialog closes.
                        frm_ShowCtlr.StartPosition = FormStartPosition.Manual
                        frm_ShowCtlr.TopLevel = True
                        Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(413357)
                        Dim answer As System.Windows.Forms.DialogResult = Frm_Opacity.ShowDialog()
                        ' This write happens after ShowDialog returns, whatever the dialog result
                        ' was, so whatever Value_frmCtrl holds at that point, even an empty value,
                        ' replaces the cell's content.
                        .Range(_rangeReference).Value = Value_frmCtrl
                        ' VB And evaluates both sides. RunFillMacro runs only when _cellKey
                        ' matches the normalized key and the written value is not empty after
                        ' RemoveLastslash.
                        If MyCommon.ConvertSCW(_cellKey) = AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(399735)) And MyCommon.RemoveLastslash(MyCommon.NVL2(Value_frmCtrl)) <> "" Then
                            RunFillMacro(MyCommon.ConvertSCW(MyCommon.RemoveLastslash(Value_frmCtrl)))
                        End If
                        ' Clearing the field after use stops a value from this call leaking into
                        ' the next dialog.
                        Value_frmCtrl = ""
                    End If
                    Return ""
                End If

                ' Only this test reads the second helper cell and applies RemoveLastslash twice. A
                ' match returns a fixed string and leaves the active cell as it is.
                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(12221)).Value)))).Contains(AppHelpers.ManifestDataHolder.GetString2(130619)) Then
                    Return AppHelpers.ManifestDataHolder.GetString2(131959)
                End If

                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.ManifestDataHolder.GetString2(129496)) Then
                    ' The raw text of the second helper cell is returned as-is, without the
                    ' cleanup applied in the test above.
                    Return CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(12221)).Value)
                End If

                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.ManifestDataHolder.GetString2(132018)) Then
                    Return AppHelpers.ManifestDataHolder.GetString2(132037)
                End If

                ' Unlike its neighbours, this test skips ConvertSCW and compares the unconverted
                ' helper text. The dialog is given a key that differs from the one tested and no
                ' table.
                If MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value)).Contains(AppHelpers.ManifestDataHolder.GetString2(413376)) Then
                    If _isReady Then
                        frm_ShowCtlr.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132163), AppHelpers.ManifestDataHolder.GetString2(413357), Nothing)
                        frm_ShowCtlr.StartPosition = FormStartPosition.Manual
                        Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(413357)
                        Dim answer As System.Windows.Forms.DialogResult = Frm_Opacity.ShowDialog()
                        .Range(_rangeReference).Value = Value_frmCtrl
                        Value_frmCtrl = ""
                    End If
                    Return ""
                End If

                ' These three tests use exact equality instead of Contains, so the helper text
                ' must match one of the keys in full after cleanup.
                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))) = AppHelpers.ManifestDataHolder.GetString2(129509) _
                Or MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))) = AppHelpers.ManifestDataHolder.GetString2(129912) _
                Or MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))) = AppHelpers.ManifestDataHolder.GetString2(129808) Then
                    Return AppHelpers.ManifestDataHolder.GetString2(132411)
                End If

                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.ManifestDataHolder.GetString2(132548)) Then
                    If _isReady Then
                        frm_ShowCtlr.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132548), AppHelpers.ManifestDataHolder.GetString2(413357), Nothing)
                        frm_ShowCtlr.StartPosition = FormStartPosition.Manual
                        Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(413357)
                        Dim answer As System.Windows.Forms.DialogResult = Frm_Opacity.ShowDialog()
                        .Range(_rangeReference).Value = Value_frmCtrl
                        Value_frmCtrl = ""
                    End If
                    Return ""
                End If

                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.ManifestDataHolder.GetString2(129668)) Then
                    ' The dialog is pre-filled with the cell's existing value without
                    ' RemoveLastslash. When the cell is empty, the value seeded at the start is
                    ' kept.
                    If MyCommon.RemoveLastslash(MyCommon.NVL2(.Range(_rangeReference).Value)) <> "" Then
                        Value_frmCtrl = MyCommon.NVL2(.Range(_rangeReference).Value)
                    End If
                    If _isReady Then
                        frm_ShowCtlr.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(129668), AppHelpers.ManifestDataHolder.GetString2(413357), Nothing)
                        frm_ShowCtlr.StartPosition = FormStartPosition.Manual
                        Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(413357)
                        Dim answer As System.Windows.Forms.DialogResult = Frm_Opacity.ShowDialog()
                        .Range(_rangeReference).Value = Value_frmCtrl
                        Value_frmCtrl = ""
                    End If
                    Return ""
                End If

                ' The key is run through NormalizeKey before Contains, but SetCtrl receives the
                ' key as stored. This pattern repeats in the branches that follow.
                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132630))) Then
                    If _isReady Then
                        frm_ShowCtlr.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132630), AppHelpers.ManifestDataHolder.GetString2(413357), Nothing)
                        frm_ShowCtlr.StartPosition = FormStartPosition.Manual
                        Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(413357)
                        Dim answer As System.Windows.Forms.DialogResult = Frm_Opacity.ShowDialog()
                        .Range(_rangeReference).Value = Value_frmCtrl
                        Value_frmCtrl = ""
                    End If
                    Return ""
                End If

                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132653))) Then
                    If _isReady Then
                        frm_ShowCtlr.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132653), AppHelpers.ManifestDataHolder.GetString2(413357), Nothing)
                        frm_ShowCtlr.StartPosition = FormStartPosition.Manual
                        Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(413357)
                        Dim answer As System.Windows.Forms.DialogResult = Frm_Opacity.ShowDialog()
                        .Range(_rangeReference).Value = Value_frmCtrl
                        Value_frmCtrl = ""
                    End If
                    Return ""
                End If

                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132682))) Then
                    If _isReady Then
                        frm_ShowCtlr.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132682), AppHelpers.ManifestDataHolder.GetString2(413357), Nothing)
                        frm_ShowCtlr.StartPosition = FormStartPosition.Manual
                        Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(413357)
                        Dim answer As System.Windows.Forms.DialogResult = Frm_Opacity.ShowDialog()
                        .Range(_rangeReference).Value = Value_frmCtrl
                        Value_frmCtrl = ""
                    End If
                    Return ""
                End If

                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132701))) Then
                    If _isReady Then
                        frm_ShowCtlr.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132701), AppHelpers.ManifestDataHolder.GetString2(413357), Nothing)
                        frm_ShowCtlr.StartPosition = FormStartPosition.Manual
                        Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(413357)
                        Dim answer As System.Windows.Forms.DialogResult = Frm_Opacity.ShowDialog()
                        .Range(_rangeReference).Value = Value_frmCtrl
                        Value_frmCtrl = ""
                    End If
                    Return ""
                End If

                ' A match returns a fixed string and leaves the cell as it is.
                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.ManifestDataHolder.GetString2(130463)) Then
                    Return AppHelpers.ManifestDataHolder.GetString2(133303)
                End If

                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.ManifestDataHolder.GetString2(133362)) Then
                    ' Here the pre-fill does go through RemoveLastslash, unlike the similar step
                    ' in the earlier branch.
                    If MyCommon.RemoveLastslash(MyCommon.NVL2(.Range(_rangeReference).Value)) <> "" Then
                        Value_frmCtrl = MyCommon.RemoveLastslash(MyCommon.NVL2(.Range(_rangeReference).Value))
                    End If
                    If _isReady Then
                        frm_ShowCtlr.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(133362), AppHelpers.ManifestDataHolder.GetString2(413357), Nothing)
                        frm_ShowCtlr.StartPosition = FormStartPosition.Manual
                        Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(413357)
                        Dim answer As System.Windows.Forms.DialogResult = Frm_Opacity.ShowDialog()
                        ' Only in this branch is an empty dialog result skipped, leaving the cell
                        ' untouched, while the other dialog branches write even an empty value.
                        If MyCommon.RemoveLastslash(Value_frmCtrl) <> "" Then
                            ' The number format is applied before the value is written, so the
                            ' value lands in a cell that already carries that format.
                            AppHelpers.NumberFormatSetter.Apply(.Range(_rangeReference), AppHelpers.ManifestDataHolder.GetString2(133371))
                            ' Three Mid slices of Value_frmCtrl are joined with the same separator
                            ' and normalized. Mid returns an empty string when its start lies past
                            ' the end, and truncates when the length runs over, so a short value
                            ' gives shorter or empty slices instead of an exception.
                            .Range(_rangeReference).Value = AppHelpers.TextConverter.Normalize(Mid(Value_frmCtrl, AppHelpers.EnumLookup.GetInt(282564), AppHelpers.EnumLookup.GetInt(282568)) _
                                & AppHelpers.ManifestDataHolder.GetString2(3022) _
                                & Mid(Value_frmCtrl, AppHelpers.EnumLookup.GetInt(282580), AppHelpers.EnumLookup.GetInt(282584)) _
                                & AppHelpers.ManifestDataHolder.GetString2(3022) _
                                & Mid(Value_frmCtrl, AppHelpers.EnumLookup.GetInt(282596), AppHelpers.EnumLookup.GetInt(282600)))
                        End If
                        Value_frmCtrl = ""
                    End If
                    Return ""
                End If

                ' Either of two keys leads to the same fixed result.
                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.ManifestDataHolder.GetString2(129776)) _
                Or MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.ManifestDataHolder.GetString2(129799)) Then
                    Return AppHelpers.ManifestDataHolder.GetString2(133388)
                End If

                ' Each of these two fixed-result branches returns without touching the cell.
                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.ManifestDataHolder.GetString2(130550)) Then
                    Return AppHelpers.ManifestDataHolder.GetString2(133451)
                End If

                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.ManifestDataHolder.GetString2(129925)) Then
                    Return AppHelpers.ManifestDataHolder.GetString2(133504)
                End If

                ' Four more dialog branches follow the same pattern: normalized key test, dialog,
                ' write-back, then clear.
                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132732))) Then
                    If _isReady Then
                        frm_ShowCtlr.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132732), AppHelpers.ManifestDataHolder.GetString2(413357), Nothing)
                        frm_ShowCtlr.StartPosition = FormStartPosition.Manual
                        Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(413357)
                        Dim answer As System.Windows.Forms.DialogResult = Frm_Opacity.ShowDialog()
                        .Range(_rangeReference).Value = Value_frmCtrl
                        Value_frmCtrl = ""
                    End If
                    Return ""
                End If

                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132763))) Then
                    If _isReady Then
                        frm_ShowCtlr.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132763), AppHelpers.ManifestDataHolder.GetString2(413357), Nothing)
                        frm_ShowCtlr.StartPosition = FormStartPosition.Manual
                        Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(413357)
                        Dim answer As System.Windows.Forms.DialogResult = Frm_Opacity.ShowDialog()
                        .Range(_rangeReference).Value = Value_frmCtrl
                        Value_frmCtrl = ""
                    End If
                    Return ""
                End If

                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132972))) Then
                    If _isReady Then
                        frm_ShowCtlr.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132972), AppHelpers.ManifestDataHolder.GetString2(413357), Nothing)
                        frm_ShowCtlr.StartPosition = FormStartPosition.Manual
                        Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(413357)
                        Dim answer As System.Windows.Forms.DialogResult = Frm_Opacity.ShowDialog()
                        .Range(_rangeReference).Value = Value_frmCtrl
                        Value_frmCtrl = ""
                    End If
                    Return ""
                End If

                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(133861))) Then
                    If _isReady Then
                        frm_ShowCtlr.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(133861), AppHelpers.ManifestDataHolder.GetString2(413357), Nothing)
                        frm_ShowCtlr.StartPosition = FormStartPosition.Manual
                        Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(413357)
                        Dim answer As System.Windows.Forms.DialogResult = Frm_Opacity.ShowDialog()
                        .Range(_rangeReference).Value = Value_frmCtrl
                        Value_frmCtrl = ""
                    End If
                    Return ""
                End If

                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(133904))) Then
                    If _isReady Then
                        frm_ShowCtlr.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(133904), AppHelpers.ManifestDataHolder.GetString2(413357), Nothing)
                        frm_ShowCtlr.StartPosition = FormStartPosition.Manual
                        Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(413357)
                        Dim answer As System.Windows.Forms.DialogResult = Frm_Opacity.ShowDialog()
                        .Range(_rangeReference).Value = Value_frmCtrl
                        Value_frmCtrl = ""
                    End If
                    Return ""
                End If

                If MyCommon.ConvertSCW(MyCommon.RemoveLastslash(CStr(.Range(address & AppHelpers.ManifestDataHolder.GetString2(128674)).Value))).Contains(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(133941))) Then
                    If _isReady Then
                        frm_ShowCtlr.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(133941), AppHelpers.ManifestDataHolder.GetString2(413357), Nothing)
                        frm_ShowCtlr.StartPosition = FormStartPosition.Manual
                        Frm_Opacity.FormType = AppHelpers.ManifestDataHolder.GetString2(413357)
                        Dim answer As System.Windows.Forms.DialogResult = Frm_Opacity.ShowDialog()
                        .Range(_rangeReference).Value = Value_frmCtrl
                        Value_frmCtrl = ""
                    End If
                    Return ""
                End If
            End With
        Catch ex As Exception
            ' After the message is shown, the function ends without a Return, so the caller gets
            ' Nothing. Any cell write already done before the exception stays in place.
            MessageBox.Show(ex.Message)
        Finally
            ' Lowering _isReady marks that no fill is running once the call has ended.
            _isReady = False
            ' Disposing in Finally covers every path out of the method: the early exit, each
            ' Return and any caught exception. The next call creates fresh dialog instances, so
            ' no dialog state carries over between calls.
            frm_ShowCtlr.Dispose()
            Frm_Opacity.Dispose()
            ' FormType is reset to empty so the next call's value is set explicitly before its
            ' dialog is shown.
            Frm_Opacity.FormType = ""
        End Try
    End Function

    ''' <summary>
    ''' Passes this form to MyCommon.frm_MergeCells_Click. All the work happens in that routine.
    ''' </summary>
    Private Sub OnFormAction(ByVal sender As System.Object,
                             ByVal e As System.EventArgs)

        MyCommon.frm_MergeCells_Click(Me)

    End Sub

    ''' <summary>
    ''' Each change of CategoryCombo selection looks up _cellTable by the selected value, converts
    ''' the entry with CDbl, and from it sets the scroll offset and reloads data.
    ''' </summary>
    Private Sub OnSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CategoryCombo.SelectedIndexChanged
        Try
            ' If the lookup gives Nothing, CStr yields Nothing and the rest of the handler is
            ' skipped.
            _cachedText = CStr(_cellTable(CategoryCombo.SelectedValue))

            If _cachedText IsNot Nothing Then
                ' CDbl raises an exception on non-numeric text. The empty Catch then ends the
                ' handler without a message, and none of the later steps run.
                _adjustedValue = QueryResultValue(CDbl(_cachedText))

                ' For example, an adjusted value of 12 gives an offset of 17, and a value of
                ' exactly 5 gives 0. If the value holds a fraction, CInt rounds half to even, so
                ' 7.5 becomes 12.5 and then 12.
                If _adjustedValue > 5 Then
                    AppHelpers.AppSettings.ScrollOffsetY = CInt(_adjustedValue + 5)
                Else
                    AppHelpers.AppSettings.ScrollOffsetY = 0
                End If
                ' ResetSheetValues runs only after LoadFilteredData returns. An exception during
                ' the load skips the reset.
                LoadFilteredData(CDbl(_cachedText))
                ResetSheetValues()
            End If
        Catch exp As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Repeats the sheet check used in ComputeTupleValue, then hands ExcelObj to
    ''' SpreadsheetActionRunner.Execute.
    ''' </summary>
    Private Sub HandleRefreshClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If Global_IsAllSheetProtect(ExcelObj.ActiveSheet.Name) Then
            Globals_IsProtectSheet(ExcelObj.ActiveSheet.Name, True)
        End If
        AppHelpers.SpreadsheetActionRunner.Execute(ExcelObj)
    End Sub

    ''' <summary>
    ''' Every key press calls insertImgExcel with TT_Sheet and ExcelObj, whichever key was pressed,
    ''' because the key in e is never read.
    ''' </summary>
    Private Sub OnSheetKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            ' Any exception from insertImgExcel is caught and dropped, so typing carries on
            ' without a message.
            MyCommon.insertImgExcel(TT_Sheet, ExcelObj)
        Catch exp As Exception
        End Try
    End Sub

End Class
