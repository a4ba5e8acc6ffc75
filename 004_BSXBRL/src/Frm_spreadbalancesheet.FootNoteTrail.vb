' Handles footnotes and text blocks for cells of the embedded OWC11 sheet, and builds a trail
' table of linked rows. HandleKeyDown is the entry point for the footnote shortcut.
' BuildFootNoteText turns the active cell into a key text made of lookup names and a format
' prefix. LookupYearCode checks that key before and after the footnote dialog, and the cell is
' then underlined or not. A second shortcut edits a cell's text block in its own dialog.
' CreateTrailTable must run before LoadTrailRows, which fills _dataTable by following links in
' _dataSet and uses FindRowIndex over _resultList when a row has no direct links.
Imports App

Partial Public Class Frm_spreadbalancesheet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Called from HandleKeyDown when no code exists for the cell's key after the footnote dialog
    ''' closes. The cell then loses its footnote marking. A failure while setting the font only goes
    ''' to debug output, so the cell may keep its old look.
    ''' </summary>
    Private Sub RemoveUnderline(ByVal RangeObj As OWC11.Range)
        Try
            RangeObj.Font.Underline = CType(ManifestKeyHolder.GetInt(315864), OWC11.XlUnderlineStyle)
            RangeObj.Font.Color = ForeColorProvider.GetForeColor()
        Catch ex As Exception
            Debug.WriteLine(ex.Message)
        End Try

    End Sub
    Private Function BuildFootNoteText(ByVal cell As OWC11.Range) As String

        Try
            Dim r As Integer = cell.Row
            Dim i As Integer = cell.Column
            ' The normalized table label chooses one of four layouts, tested in order. If no
            ' layout matches, the function's return variable keeps its default of Nothing rather
            ' than "".
            If TextNormalizer.Normalize(StringConverter2.AsString(lbl_TableName.Text)) = TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(22502)) Then
                ' Each If yields 1 or 0 and is compared with a configured value, so configuration
                ' decides which side of each row and column threshold is accepted. Any cell
                ' outside that region gets "".
                If If(r < ManifestKeyHolder.GetInt(315872), 1, 0) = ManifestKeyHolder.GetInt(315876) And If(i < ManifestKeyHolder.GetInt(315880), 1, 0) = ManifestKeyHolder.GetInt(315884) Then
                    Dim lab As String
                    ' The column's name comes from a fixed header row. The cell value is read
                    ' late-bound through CallByName with CallType.Get and then passed to
                    ' LookupNameByCode.
                    lab = LookupNameByCode(CStr(CallByName(ExcelObj.Cells.Item(ManifestKeyHolder.GetInt(315888), i), ManifestDataHolder.GetString2(33016), CallType.Get)))
                    ' Here the format prefix depends on the year combo text. The row's label name
                    ' and the member combo's name follow, with the configured separator between
                    ' the parts.
                    Dim SeCt As String = IIf(cmb_year.Text = ManifestDataHolder.GetString2(25800), AppSettings.DefaultDateFormat, AppSettings.DefaultNumberFormat) & ManifestDataHolder.GetString2(59025) & LookupNameByCode(CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(315904)), ManifestDataHolder.GetString2(33016), CallType.Get))) & ManifestDataHolder.GetString2(59025) & LookupNameByCode(cmb_memb.Text)
                    ' The result is the header name, a separator, then the context part.
                    ' HandleKeyDown later looks for a format prefix inside this text.
                    BuildFootNoteText = lab & ManifestDataHolder.GetString2(12799) & SeCt
                Else
                    BuildFootNoteText = ""
                End If
            ElseIf TextNormalizer.Normalize(StringConverter2.AsString(lbl_TableName.Text)) = TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(22662)) Then
                If If(r < ManifestKeyHolder.GetInt(315916), 1, 0) = ManifestKeyHolder.GetInt(315920) And If(i < ManifestKeyHolder.GetInt(315924), 1, 0) = ManifestKeyHolder.GetInt(315928) Then
                    Dim lab As String
                    lab = LookupNameByCode(CStr(CallByName(ExcelObj.Cells.Item(ManifestKeyHolder.GetInt(315932), i), ManifestDataHolder.GetString2(33016), CallType.Get)))

                    Dim DimExeption As String = ""
                    ' In this layout the prefix depends on the column header instead: the number
                    ' format if the header contains the configured marker, otherwise the date
                    ' format.
                    If StringConverter2.AsString(TextNormalizer.Normalize(CStr(CallByName(ExcelObj.Cells.Item(ManifestKeyHolder.GetInt(315940), i), ManifestDataHolder.GetString2(33016), CallType.Get)))).Contains(ManifestDataHolder.GetString2(339580)) Then
                        ' The final name comes from this row's cell in one column. If that cell is
                        ' empty, it comes from a cell a fixed number of rows higher in another
                        ' column. IIf evaluates every argument, so both cells are always read, and
                        ' a failure in either goes to the catch and gives "".
                        DimExeption = AppSettings.DefaultNumberFormat & ManifestDataHolder.GetString2(59025) & LookupNameByCode(CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(315964)), ManifestDataHolder.GetString2(33016), CallType.Get))) & ManifestDataHolder.GetString2(59025) & LookupNameByCode(CStr(IIf(StringConverter2.AsString(CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(315980)), ManifestDataHolder.GetString2(33016), CallType.Get))) = "", CStr(CallByName(ExcelObj.Cells.Item(r - ManifestKeyHolder.GetInt(315996), ManifestKeyHolder.GetInt(316000)), ManifestDataHolder.GetString2(33016), CallType.Get)), CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316008)), ManifestDataHolder.GetString2(33016), CallType.Get)))))

                    Else
                        DimExeption = AppSettings.DefaultDateFormat & ManifestDataHolder.GetString2(59025) & LookupNameByCode(CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316032)), ManifestDataHolder.GetString2(33016), CallType.Get))) & ManifestDataHolder.GetString2(59025) & LookupNameByCode(CStr(IIf(StringConverter2.AsString(CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316048)), ManifestDataHolder.GetString2(33016), CallType.Get))) = "", CStr(CallByName(ExcelObj.Cells.Item(r - ManifestKeyHolder.GetInt(316064), ManifestKeyHolder.GetInt(316068)), ManifestDataHolder.GetString2(33016), CallType.Get)), CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316076)), ManifestDataHolder.GetString2(33016), CallType.Get)))))


                    End If

                    BuildFootNoteText = lab & ManifestDataHolder.GetString2(12799) & DimExeption

                Else
                    BuildFootNoteText = ""
                End If
            ElseIf TextNormalizer.Normalize(StringConverter2.AsString(lbl_TableName.Text)) = TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(22810)) Then
                If If(r < ManifestKeyHolder.GetInt(316088), 1, 0) = ManifestKeyHolder.GetInt(316092) And If(i < ManifestKeyHolder.GetInt(316096), 1, 0) = ManifestKeyHolder.GetInt(316100) Then
                    Dim lab As String
                    lab = LookupNameByCode(CStr(CallByName(ExcelObj.Cells.Item(ManifestKeyHolder.GetInt(316104), i), ManifestDataHolder.GetString2(33016), CallType.Get)))
                    Dim DimExeption As String = ""
                    If StringConverter2.AsString(TextNormalizer.Normalize(CStr(CallByName(ExcelObj.Cells.Item(ManifestKeyHolder.GetInt(316112), i), ManifestDataHolder.GetString2(33016), CallType.Get)))).Contains(ManifestDataHolder.GetString2(339580)) Then
                        ' This uses a three-step fallback: column A if it is not empty, else
                        ' column B if it is not empty, else column C. For example, if A is empty
                        ' and B holds a code, the name for B's code is used. All three cells are
                        ' read regardless.
                        DimExeption = AppSettings.DefaultNumberFormat & ManifestDataHolder.GetString2(59025) & LookupNameByCode(CStr(IIf(StringConverter2.AsString(CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316120)), ManifestDataHolder.GetString2(33016), CallType.Get))) = "", IIf(StringConverter2.AsString(CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316136)), ManifestDataHolder.GetString2(33016), CallType.Get))) = "", CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316152)), ManifestDataHolder.GetString2(33016), CallType.Get)), CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316160)), ManifestDataHolder.GetString2(33016), CallType.Get))), CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316168)), ManifestDataHolder.GetString2(33016), CallType.Get)))))
                    Else
                        ' This is the same fallback with the date-format prefix, used when the
                        ' header lacks the marker.
                        DimExeption = AppSettings.DefaultDateFormat & ManifestDataHolder.GetString2(59025) & LookupNameByCode(CStr(IIf(StringConverter2.AsString(CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316176)), ManifestDataHolder.GetString2(33016), CallType.Get))) = "", IIf(StringConverter2.AsString(CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316192)), ManifestDataHolder.GetString2(33016), CallType.Get))) = "", CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316208)), ManifestDataHolder.GetString2(33016), CallType.Get)), CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316216)), ManifestDataHolder.GetString2(33016), CallType.Get))), CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316224)), ManifestDataHolder.GetString2(33016), CallType.Get)))))
                    End If
                    BuildFootNoteText = lab & ManifestDataHolder.GetString2(12799) & DimExeption


                Else
                    BuildFootNoteText = ""
                End If

            ElseIf cmb_TypMembers.hasValue Then

                ' This branch is reached only when the table label matches none of the three names
                ' and cmb_TypMembers has a value. It builds the key the same way as the previous
                ' layout.
                If If(r < ManifestKeyHolder.GetInt(316232), 1, 0) = ManifestKeyHolder.GetInt(316236) And If(i < ManifestKeyHolder.GetInt(316240), 1, 0) = ManifestKeyHolder.GetInt(316244) Then
                    Dim lab As String
                    lab = LookupNameByCode(CStr(CallByName(ExcelObj.Cells.Item(ManifestKeyHolder.GetInt(316248), i), ManifestDataHolder.GetString2(33016), CallType.Get)))
                    Dim DimExeption As String = ""
                    If StringConverter2.AsString(TextNormalizer.Normalize(CStr(CallByName(ExcelObj.Cells.Item(ManifestKeyHolder.GetInt(316256), i), ManifestDataHolder.GetString2(33016), CallType.Get)))).Contains(ManifestDataHolder.GetString2(339580)) Then
                        DimExeption = AppSettings.DefaultNumberFormat & ManifestDataHolder.GetString2(59025) & LookupNameByCode(CStr(IIf(StringConverter2.AsString(CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316264)), ManifestDataHolder.GetString2(33016), CallType.Get))) = "", IIf(StringConverter2.AsString(CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316280)), ManifestDataHolder.GetString2(33016), CallType.Get))) = "", CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316296)), ManifestDataHolder.GetString2(33016), CallType.Get)), CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316304)), ManifestDataHolder.GetString2(33016), CallType.Get))), CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316312)), ManifestDataHolder.GetString2(33016), CallType.Get)))))
                    Else
                        DimExeption = AppSettings.DefaultDateFormat & ManifestDataHolder.GetString2(59025) & LookupNameByCode(CStr(IIf(StringConverter2.AsString(CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316320)), ManifestDataHolder.GetString2(33016), CallType.Get))) = "", IIf(StringConverter2.AsString(CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316336)), ManifestDataHolder.GetString2(33016), CallType.Get))) = "", CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316352)), ManifestDataHolder.GetString2(33016), CallType.Get)), CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316360)), ManifestDataHolder.GetString2(33016), CallType.Get))), CStr(CallByName(ExcelObj.Cells.Item(r, ManifestKeyHolder.GetInt(316368)), ManifestDataHolder.GetString2(33016), CallType.Get)))))
                    End If
                    BuildFootNoteText = lab & ManifestDataHolder.GetString2(12799) & DimExeption

                Else
                    BuildFootNoteText = ""
                End If
            End If
        Catch ex As Exception
            ' Every failure becomes "", including a Nothing cell value reaching LookupNameByCode.
            ' Callers therefore treat "no footnote key" and "error" alike.
            Debug.WriteLine(ex.Message)
            BuildFootNoteText = ""
        End Try

    End Function
    Private Function LookupNameByCode(ByVal handle As String) As String

        Dim SQLFilter As String
        ' The filter is a configured prefix, the handle passed through SessionState.ToText, and a
        ' configured suffix. A Nothing handle throws at handle.ToString(), so callers must catch.
        SQLFilter = ManifestDataHolder.GetString2(28257) & SessionState.ToText(handle.ToString()) & ManifestDataHolder.GetString2(12688)
        Dim ArrayOfRows() As DataRow
        ArrayOfRows = _dataSet.Tables(ManifestDataHolder.GetString2(36402)).Select(SQLFilter)
        ' Only one matched row is read, at a configured index, and extra matches are ignored. When
        ' the match count is not above the threshold, "" is returned.
        If ArrayOfRows.Length > ManifestKeyHolder.GetInt(316376) Then
            LookupNameByCode = CStr(ArrayOfRows(ManifestKeyHolder.GetInt(316380)).Item(ManifestDataHolder.GetString2(27604)))
        Else
            LookupNameByCode = ""
        End If

    End Function
    Private Sub HandleKeyDown(ByVal e As Object, ByVal evt As KeyEventArgs) Handles Me.KeyDown

        ' The footnote shortcut is skipped when cmb_TypMembers has a value. The text-block
        ' shortcut below has no such condition.
        If evt.Control = True And CInt(evt.KeyCode) = ManifestKeyHolder.GetInt(316384) Then
            If cmb_TypMembers.hasValue = False Then
                Try
                    Dim lines As Integer = ManifestKeyHolder.GetInt(316388)
                    ' This is a first guess for lines from the year combo. If nothing is selected,
                    ' the date format is used.
                    If cmb_year.SelectedIndex >= 0 Then
                        If cmb_year.Text = ManifestDataHolder.GetString2(25846) Then
                            lines = CInt(NumberConverter.Format(AppSettings.DefaultNumberFormat))
                        Else
                            lines = CInt(NumberConverter.Format(AppSettings.DefaultDateFormat))
                        End If
                    Else
                        lines = CInt(NumberConverter.Format(AppSettings.DefaultDateFormat))
                    End If
                    ' A new dialog is created on every press and stored in FormRegistry so other
                    ' code can reach it while it is open. It is disposed after ShowDialog returns.
                    FormRegistry.AddTrailFootNoteForm = New frm_AddTrailFootNote

                    Dim sechandle As String = BuildFootNoteText(ExcelObj.ActiveCell)
                    Dim handl As String = LookupYearCode(sechandle)
                    ' A format prefix found in the key text overrides the combo-based guess. For
                    ' example, a key starting with the date format sets lines from
                    ' DefaultDateFormat even if the combo chose the number format.
                    If TextNormalizer.Normalize(StringConverter2.AsString(sechandle)).Contains(AppSettings.DefaultDateFormat) Then
                        lines = CInt(AppSettings.DefaultDateFormat)
                    ElseIf TextNormalizer.Normalize(StringConverter2.AsString(sechandle)).Contains(AppSettings.DefaultNumberFormat) Then
                        lines = CInt(AppSettings.DefaultNumberFormat)
                    End If
                    FormRegistry.AddTrailFootNoteForm.SendOption(sechandle, lines, ManifestDataHolder.GetString2(13180), handl, ManifestKeyHolder.GetInt(316396))

                    Dim ri As DialogResult = FormRegistry.AddTrailFootNoteForm.ShowDialog
                    FormRegistry.AddTrailFootNoteForm.Dispose()
                    ' The lookup data is reloaded before the second LookupYearCode call. That call
                    ' must see what the dialog saved, or the underline would reflect the old
                    ' state.
                    LoadLookupTable()

                    handl = LookupYearCode(sechandle)

                    ' An empty code means no footnote is stored for this key now, so the underline
                    ' is removed. Otherwise the underline is applied.
                    If StringConverter2.AsString(handl) = "" Then
                        RemoveUnderline(ExcelObj.ActiveCell)

                    Else
                        ApplyUnderline(ExcelObj.ActiveCell)


                    End If

                Catch ex As Exception
                    ' Errors here are shown to the user, unlike the debug-only handling elsewhere
                    ' in this file.
                    Dim rismg As DialogResult = MessageBox.Show(ex.Message)
                    Debug.WriteLine(ex.Message)
                End Try

            End If
        ElseIf evt.Control = True And CInt(evt.KeyCode) = ManifestKeyHolder.GetInt(316404) Then
            ' The text-block editor opens only when the current key contains the configured
            ' marker.
            If TextNormalizer.Normalize(_currentKey).Contains(ManifestDataHolder.GetString2(213846)) Then

                Try
                    FormRegistry.TextBlockForm = New Frm_txtblock
                    FormRegistry.TextBlockForm.gettxt(CStr(ExcelObj.ActiveCell.Value))
                    Dim rz As DialogResult = FormRegistry.TextBlockForm.ShowDialog
                    ' htmltext is read before Dispose, and the cell is overwritten only when the
                    ' dialog reports a save. Cancelling leaves the cell unchanged.
                    If FormRegistry.TextBlockForm.TxtBlockSaved() Then
                        ExcelObj.ActiveCell.Value = FormRegistry.TextBlockForm.htmltext()
                    End If
                    FormRegistry.TextBlockForm.Dispose()

                Catch ex As Exception
                    Debug.WriteLine(ex.Message)
                End Try
            End If

        End If


    End Sub


    Private Sub OnFormLoad2(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        TreeGrid.Visible = ManifestKeyHolder.GetInt(316408) <> 0
        ComRangeSelector.SelectRange(ExcelObj.ActiveSheet.Range(ManifestDataHolder.GetString2(43747)))
        btn_save.Visible = ManifestKeyHolder.GetInt(316412) <> 0
        ' Visibility and the saved flag come from configured values, not from the sheet contents.
        _hasSavedState = ManifestKeyHolder.GetInt(316416) <> 0

        ActiveSheetRangeSelector.Apply(ExcelObj, ManifestDataHolder.GetString2(126656) & UpperCaseConverter.ToUpper(_currentKey2) & ManifestDataHolder.GetString2(58819) & NumberConverter.Format(_endColumnText).ToString())

        FormatSheetCells()

        ' This is assigned after FormatSheetCells, so any change flag set while the cells are
        ' formatted is overwritten here.
        _hasChanges = ManifestKeyHolder.GetInt(316420) <> 0

    End Sub

    Private Sub CreateTrailTable()
        _dataTable = New DataTable

        ' The column types are resolved by name through Type.GetType. LoadTrailRows also writes
        ' other columns, and those must exist in _dataTable before it runs.
        Dim SectionHnadle As DataColumn = _dataTable.Columns.Add(ManifestDataHolder.GetString2(26016), Type.GetType(ManifestDataHolder.GetString2(76066)))
        Dim HnadleNumber As DataColumn = _dataTable.Columns.Add(ManifestDataHolder.GetString2(128651), Type.GetType(ManifestDataHolder.GetString2(12530)))

        Dim SectionContext As DataColumn = _dataTable.Columns.Add(ManifestDataHolder.GetString2(27666), Type.GetType(ManifestDataHolder.GetString2(76066)))

        ' AcceptChanges leaves the new table with no pending row changes.
        TableChangesAccepter.AcceptChanges(_dataTable)

    End Sub
    ''' <summary>
    ''' _resultList is treated as flat records: position i holds a line number, and a fixed offset
    ''' from i holds the code returned for it.
    ''' </summary>
    Private Function FindRowIndex(ByVal LineNumber As Integer) As Integer
        Dim CodeSh As Integer = ManifestKeyHolder.GetInt(316424)

        For i As Integer = ManifestKeyHolder.GetInt(316432) To (_resultList.Count - ManifestKeyHolder.GetInt(316428)) Step ManifestKeyHolder.GetInt(316444)
            Try
                ' The code is read before the line number is compared, so an unreadable code
                ' becomes the configured fallback for that record. An unreadable line number, by
                ' contrast, is not caught here.
                CodeSh = CInt(_resultList(i + ManifestKeyHolder.GetInt(316436)))
            Catch ex As Exception
                CodeSh = ManifestKeyHolder.GetInt(316440)
                Debug.WriteLine(ex.Message)
            End Try


            If LineNumber = CInt(_resultList(i)) Then
                Exit For
            Else
                Continue For
            End If

        Next
        ' If no line number matches, the code from the last record visited is returned. If the
        ' loop does not run, the initial value is returned. Zero means "not found" to
        ' LoadTrailRows.
        FindRowIndex = CodeSh
    End Function
    Private Sub LoadTrailRows(ByVal Row As Integer, ByVal Col As Integer, ByVal RowCol As Boolean)

        Try


            ' This selects the rows linked to Row. If there are enough of them, they are copied
            ' and followed. Otherwise the link is taken from _resultList through Col.
            If _dataSet.Tables(ManifestKeyHolder.GetInt(316448)).Select(ManifestDataHolder.GetString2(26326) & CStr(Row)).Length > ManifestKeyHolder.GetInt(316452) Then


                Dim MyNewtableNote As New Hashtable
                Dim MynewArrayRowObj() As DataRow = _dataSet.Tables(ManifestKeyHolder.GetInt(316456)).Select(ManifestDataHolder.GetString2(26326) & CStr(Row))
                For Each RowObj As DataRow In MynewArrayRowObj

                    Try
                        ' An empty row is added first and then filled through Rows.Count minus an
                        ' offset. If a column copy fails, the row stays with the remaining columns
                        ' empty, and the recursion below still runs.
                        Dim NewMyFrowRowk As DataRow = _dataTable.Rows.Add(New Object(ManifestKeyHolder.GetInt(316464) - 1) {})

                        _dataTable.Rows(_dataTable.Rows.Count - ManifestKeyHolder.GetInt(316468)).Item(ManifestDataHolder.GetString2(26016)) = RowObj.Item(ManifestDataHolder.GetString2(26016))

                        ' RowCol set means this is the root call's choice: the context column
                        ' takes _periodId instead of the source value. Recursive calls pass a
                        ' configured flag.
                        If RowCol = True Then
                            _dataTable.Rows(_dataTable.Rows.Count - ManifestKeyHolder.GetInt(316472)).Item(ManifestDataHolder.GetString2(27666)) = _periodId

                        Else
                            _dataTable.Rows(_dataTable.Rows.Count - ManifestKeyHolder.GetInt(316476)).Item(ManifestDataHolder.GetString2(27666)) = RowObj.Item(ManifestDataHolder.GetString2(27666))
                        End If
                        _dataTable.Rows(_dataTable.Rows.Count - ManifestKeyHolder.GetInt(316480)).Item(ManifestDataHolder.GetString2(21130)) = RowObj.Item(ManifestDataHolder.GetString2(21130))

                        _dataTable.Rows(_dataTable.Rows.Count - ManifestKeyHolder.GetInt(316484)).Item(ManifestDataHolder.GetString2(440614)) = RowObj.Item(ManifestDataHolder.GetString2(440614))

                        _dataTable.Rows(_dataTable.Rows.Count - ManifestKeyHolder.GetInt(316488)).Item(ManifestDataHolder.GetString2(79519)) = RowObj.Item(ManifestDataHolder.GetString2(79519))

                    Catch ex As Exception
                        Debug.WriteLine(ex.Message)
                    End Try

                    ' The copied row's handle becomes the next Row, so the whole chain under the
                    ' first row is added depth-first. No visited set is kept, so links in the data
                    ' must not loop back.
                    LoadTrailRows(CInt(RowObj.Item(ManifestDataHolder.GetString2(26016))), Col, ManifestKeyHolder.GetInt(316492) <> 0)

                Next

            Else

                Dim sh As Integer = FindRowIndex(Col)
                ' A zero code ends this chain, which is the recursion's stopping case along with
                ' an empty selection.
                If sh <> 0 Then
                    Dim MynewArrayRowObj As DataRow() = _dataSet.Tables(ManifestKeyHolder.GetInt(316500)).Select(ManifestDataHolder.GetString2(26326) & CStr(sh))
                    For Each RowObj As DataRow In MynewArrayRowObj

                        Try
                            Dim NewMyFrowRowk As DataRow = _dataTable.Rows.Add(New Object(ManifestKeyHolder.GetInt(316508) - 1) {})

                            _dataTable.Rows(_dataTable.Rows.Count - ManifestKeyHolder.GetInt(316512)).Item(ManifestDataHolder.GetString2(26016)) = RowObj.Item(ManifestDataHolder.GetString2(26016))

                            ' In this fallback path the context column records the Row that had no
                            ' direct links, not the source row's context.
                            _dataTable.Rows(_dataTable.Rows.Count - ManifestKeyHolder.GetInt(316516)).Item(ManifestDataHolder.GetString2(27666)) = Row

                            _dataTable.Rows(_dataTable.Rows.Count - ManifestKeyHolder.GetInt(316520)).Item(ManifestDataHolder.GetString2(21130)) = RowObj.Item(ManifestDataHolder.GetString2(21130))

                            _dataTable.Rows(_dataTable.Rows.Count - ManifestKeyHolder.GetInt(316524)).Item(ManifestDataHolder.GetString2(440614)) = RowObj.Item(ManifestDataHolder.GetString2(440614))

                            _dataTable.Rows(_dataTable.Rows.Count - ManifestKeyHolder.GetInt(316528)).Item(ManifestDataHolder.GetString2(79519)) = RowObj.Item(ManifestDataHolder.GetString2(79519))

                        Catch ex As Exception
                            Debug.WriteLine(ex.Message)
                        End Try

                        ' Recursion continues with the found code as the new Col, so a later
                        ' fallback searches _resultList for that code.
                        LoadTrailRows(CInt(RowObj.Item(ManifestDataHolder.GetString2(26016))), sh, ManifestKeyHolder.GetInt(316532) <> 0)


                    Next

                End If

            End If

        Catch ex As Exception
            ' Any failure in this call, including a FindRowIndex error, is only logged. Rows
            ' already added to _dataTable stay in place.
            Debug.WriteLine(ex.Message)
        End Try


    End Sub
End Class
