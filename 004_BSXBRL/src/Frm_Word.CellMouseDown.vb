Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_Word
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mouse-down handler for the taxonomy grid. It picks the source column from the grid's mode
    ''' and handles link rows by refreshing the link list. Otherwise it opens the entry dialog for
    ''' the first element type whose marker the row contains, then copies Value_frmCtrl into the
    ''' grid and the HTML editor. Every exit runs the Finally block: both Exit Sub statements and a
    ''' caught exception.
    ''' </summary>
    Private Sub OnTaxonomyCellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles tgv_Taxonomy.CellMouseDown
        ' The Try spans every step, including the modal dialogs, so the Finally block that clears
        ' FormRegistry pairs with each assignment to it made in any branch. An exception thrown
        ' partway through a branch skips the rest of the handler, and any cell or editor write
        ' made before it stays in place.
        Try
            ' Guarded so that a call with Nothing still runs the rest and keeps the earlier
            ' indices.
            If Not e Is Nothing Then
                ' Kept in form fields rather than locals, so the position of the last press
                ' outlives this call. Nothing later in this method reads either field, because
                ' every cell read below goes through the grid's current node instead.
                _clickedRowIndex = CellMouseRowReader.GetRowIndex(e)
                ' Written under the same guard as the row index, so a call with Nothing leaves
                ' both fields describing the same earlier press.
                _clickedColumnIndex = CellMouseColumnReader.GetColumnIndex(e)
            End If

            ' Applied before any branching, so the editor's visibility follows the setting even on
            ' the link path that returns early.
            EditorVisibilitySetter.SetVisible(HtmlEditor1, ManifestKeyHolder.GetInt(376960) <> 0)
            ' Declared here and set a few lines down. It holds the node that was current when the
            ' handler began, so the link path can name a cell of that node when it moves the
            ' grid's current cell.
            Dim oCurrentNode As TreeGridNode

            ' Used only for the link update below; the other reads go through
            ' tgv_Taxonomy.CurrentNode each time. If the grid has no current node, the first
            ' .Cells access throws and the Catch block handles it.
            oCurrentNode = tgv_Taxonomy.CurrentNode
            ' The mode doubles as a column index. On the link path this value selects the cell
            ' handed to GridCurrentCellSetter.
            Dim ntGrid As Integer = RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy))
            ' Each mode keeps the element's value in a different column, so the seed for
            ' Value_frmCtrl comes from the column that belongs to the mode.
            If RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(376964) Then
                ' First mode: the seed is read with StringConverter.ToText alone, without the
                ' ValueUnwrapper, SessionState.Clean and normalising steps that the marker tests
                ' below apply to their cells. It is assigned before any dialog is created, so
                ' Value_frmCtrl already holds this row's value when a dialog opens.
                Value_frmCtrl = StringConverter.ToText(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(376968))))
            ElseIf RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(376972) Then
                ' Traced: when the mode equals GetInt(376972), the first test fails and this one
                ' passes, so the seed comes from the column at GetInt(376976). Each test reads the
                ' mode from the grid again instead of reusing ntGrid, so reaching the fallback
                ' takes three grid reads.
                Value_frmCtrl = StringConverter.ToText(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(376976))))
            ElseIf RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(376980) Then
                ' CompareString returns an integer. It is compared with a configured value rather
                ' than tested as a Boolean, and the third argument turns a configured flag into
                ' the comparison option.
                Dim Delete_Common_Link As Boolean = App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(376984))))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(376988) <> 0) = ManifestKeyHolder.GetInt(376992)
                ' True when either of the two columns matches, so a match in the first column
                ' alone is enough.
                Dim Delete_Label_Link As Boolean = Delete_Common_Link Or App.StringComparer.CompareString(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(376996))))))), ManifestDataHolder.GetString2(19952), ManifestKeyHolder.GetInt(377000) <> 0) = ManifestKeyHolder.GetInt(377004)
                ' The link list is refreshed only when a link column matched and a further column
                ' matches a second value. Otherwise the handler returns, and only the editor
                ' visibility has changed.
                If Delete_Label_Link And App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377008)))))), ManifestDataHolder.GetString2(468620), ManifestKeyHolder.GetInt(377012) <> 0) = ManifestKeyHolder.GetInt(377016) Then
                    ' A shared application setting, so the new value stays in effect after the
                    ' handler returns.
                    AppSettings.ShowPrintDialog = ManifestKeyHolder.GetInt(377020) <> 0
                    ' ntGrid serves as the column index into oCurrentNode.Cells, so the mode value
                    ' must also be a valid column of that row. If it is not, GetCell fails and the
                    ' Catch block takes over before PopulateLinkList runs. The current cell is
                    ' moved before the list is filled, not after.
                    GridCurrentCellSetter.SetCurrentCell(tgv_Taxonomy, CellCollectionAccessor.GetCell(oCurrentNode.Cells, ntGrid))
                    ' Receives the cleaned text of a cell in the current row, not Value_frmCtrl,
                    ' which this path never assigns.
                    PopulateLinkList(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377024)))))))
                End If
                ' Returns before the element-type checks, so link rows never open an entry dialog.
                ' The Finally block still runs.
                Exit Sub
            Else
                ' Any mode other than the three tested above falls back to this column.
                Value_frmCtrl = StringConverter.ToText(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377028))))
            End If

            ' The checks are substring matches tried in order, and only the first match opens a
            ' dialog. A value that holds the markers of two types is handled by the earlier
            ' branch, so moving a branch changes which dialog appears. This first check normalises
            ' the cell through TextConverter; the later ones go through KeyConverter.ToKey.
            If StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377032)))))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(133362)))) Then
                ' Fresh instances on every click. The Finally block drops both registry
                ' references, so a later click never reuses forms from an earlier one.
                FormRegistry.ShowControlForm = New frm_ShowCtlr()
                ' Created right after ShowControlForm and before SetCtrl, so both registry slots
                ' hold this click's forms while ShowControlForm is configured and while
                ' OpacityForm is shown.
                FormRegistry.OpacityForm = New Frm_Opacity()
                ' The first argument selects the kind of control and the second is the same type
                ' string given to Frm_Opacity.FormType. The last one is an optional lookup table,
                ' Nothing here.
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(133362), ManifestDataHolder.GetString2(388341), Nothing)
                ' Only OpacityForm is shown by this method; ShowControlForm is set up here and
                ' left in FormRegistry.
                FormStartPositionSetter.SetStartPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(377036), FormStartPosition))
                ' FormType is Shared, so it must be assigned before ShowDialog for the opacity
                ' form to see the current type. It keeps this value after the handler ends.
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)
                ' Each branch declares its own result local. Apart from the grid itself, the
                ' branches share only Value_frmCtrl, the FormRegistry slots and the Shared
                ' Frm_Opacity.FormType.
                Dim rr1 As System.Windows.Forms.DialogResult
                ' Modal, so the write-back below runs only once the dialog has closed.
                rr1 = DialogRunner.ShowDialog(FormRegistry.OpacityForm)

                ' The mode is read again from the grid here rather than taken from ntGrid.
                If RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377040) Then
                    ' Traced: if the mode now equals GetInt(377040), Value_frmCtrl goes to the
                    ' column at GetInt(377044). These keys are separate from the ones that chose
                    ' the seed column, so the value lands in the column it was read from only when
                    ' the configured values line up.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377044)), Value_frmCtrl)
                ElseIf RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377048) Then
                    ' Tested only after the first case fails, so a mode value that matches both
                    ' keys always takes the first write.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377052)), Value_frmCtrl)
                Else
                    ' Every other mode, including any the two tests above do not name, writes to
                    ' this column, so a write always follows once the dialog returns without
                    ' throwing.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377056)), Value_frmCtrl)
                End If
                ' The editor receives the same text as the grid cell, so both show the entered
                ' value.
                EditorHtmlSetter.SetEditorValue(HtmlEditor1, Value_frmCtrl)
                ' Called with Nothing for both sender and event args, so that handler must not
                ' depend on either.
                RefreshNodeEditor(Nothing, Nothing)
            ElseIf StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377060)))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(130348)))) Then
                ' Second type. Unlike the first test, this one passes the raw cell value to
                ' KeyConverter.ToKey and skips ValueUnwrapper and SessionState.Clean, so the two
                ' checks run on text produced by different conversions of their cells.
                FormRegistry.ShowControlForm = New frm_ShowCtlr()
                FormRegistry.OpacityForm = New Frm_Opacity()
                ' This type gets a lookup table from the current archive dataset. The control key
                ' passed here is a different string from the marker that matched the row.
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(119540), ManifestDataHolder.GetString2(388341), TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ArchiveData), ManifestDataHolder.GetString2(388350)))
                ' Each branch takes the start position from its own key, so types can open at
                ' different positions. CType from Integer to FormStartPosition performs no range
                ' check of its own.
                FormStartPositionSetter.SetStartPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(377064), FormStartPosition))
                ' Every branch assigns the same type string from GetString2(388341), so FormType
                ' ends up with the same value whichever element type matched.
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)
                Dim rr3 As System.Windows.Forms.DialogResult
                ' OpacityForm is shown for this type too. Between the types, only the SetCtrl
                ' arguments given to ShowControlForm, the cell keys, the start position key and
                ' the write-back keys differ.
                rr3 = DialogRunner.ShowDialog(FormRegistry.OpacityForm)
                If RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377068) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377072)), Value_frmCtrl)
                ElseIf RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377076) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377080)), Value_frmCtrl)
                Else
                    ' This is the same three-way write as for the first type, but with its own
                    ' mode and column keys. A change to the column layout therefore has to be made
                    ' in each branch separately.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377084)), Value_frmCtrl)
                End If
                EditorHtmlSetter.SetEditorValue(HtmlEditor1, Value_frmCtrl)
                ' Runs after the cell and the editor both hold Value_frmCtrl, so the refresh sees
                ' the written value in either place.
                RefreshNodeEditor(Nothing, Nothing)
            ElseIf StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377088)))))), ManifestDataHolder.GetString2(132163)) Then
                ' Third type. The marker from GetString2(132163) is compared exactly as returned,
                ' without NormalizeKey, while the cell text is still normalised, so only the cell
                ' side of this test goes through normalisation.
                FormRegistry.ShowControlForm = New frm_ShowCtlr()
                FormRegistry.OpacityForm = New Frm_Opacity()
                ' The same unnormalised marker string serves as the control key.
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132163), ManifestDataHolder.GetString2(388341), Nothing)
                FormStartPositionSetter.SetStartPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(377092), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)
                Dim bc As System.Windows.Forms.DialogResult
                bc = DialogRunner.ShowDialog(FormRegistry.OpacityForm)
                ' Each comparison here reads the grid's mode afresh, so reaching the Else takes
                ' two reads.
                If RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377096) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377100)), Value_frmCtrl)
                ElseIf RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377104) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377108)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377112)), Value_frmCtrl)
                End If
                ' Reached only after ShowDialog returns. If the dialog call throws, Catch runs and
                ' this branch writes nothing to the grid or the editor.
                EditorHtmlSetter.SetEditorValue(HtmlEditor1, Value_frmCtrl)
                RefreshNodeEditor(Nothing, Nothing)
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377116))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132548)))) Then
                ' Fourth type. The normalised cell text reaches Contains without
                ' StringConverter2.AsString, while the marker side keeps it. This test and the
                ' next seven share that shape.
                FormRegistry.ShowControlForm = New frm_ShowCtlr()
                FormRegistry.OpacityForm = New Frm_Opacity()
                ' The control key is the raw marker, not the NormalizeKey form that the test
                ' searched for.
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132548), ManifestDataHolder.GetString2(388341), Nothing)
                FormStartPositionSetter.SetStartPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(377120), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)
                Dim rr9 As System.Windows.Forms.DialogResult
                rr9 = DialogRunner.ShowDialog(FormRegistry.OpacityForm)
                If RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377124) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377128)), Value_frmCtrl)
                ElseIf RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377132) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377136)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377140)), Value_frmCtrl)
                End If
                ' The editor receives the same Value_frmCtrl as the grid cell, with no conversion
                ' between the two writes.
                EditorHtmlSetter.SetEditorValue(HtmlEditor1, Value_frmCtrl)
                RefreshNodeEditor(Nothing, Nothing)
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377144))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(388371)))) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr()
                FormRegistry.OpacityForm = New Frm_Opacity()
                ' The control key goes through NormalizeKey, the same form used in the match
                ' above.
                FormRegistry.ShowControlForm.SetCtrl(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(388371)), ManifestDataHolder.GetString2(388341), Nothing)
                FormStartPositionSetter.SetStartPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(377148), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)
                Dim rr10 As System.Windows.Forms.DialogResult
                ' As in every branch, ShowDialog is called on OpacityForm even though SetCtrl went
                ' to ShowControlForm. The Shared FormType set just above is the only value this
                ' method hands to Frm_Opacity directly.
                rr10 = DialogRunner.ShowDialog(FormRegistry.OpacityForm)
                If RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377152) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377156)), Value_frmCtrl)
                ElseIf RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377160) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377164)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377168)), Value_frmCtrl)
                End If
                EditorHtmlSetter.SetEditorValue(HtmlEditor1, Value_frmCtrl)
                RefreshNodeEditor(Nothing, Nothing)
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377172))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132927)))) Then
                ' Sixth type, shaped like the fifth. Together with the fifth and the last type, it
                ' is one of three that hand SetCtrl the NormalizeKey form of the marker. The
                ' others pass the marker unchanged, except the second type, which passes a
                ' separate key.
                FormRegistry.ShowControlForm = New frm_ShowCtlr()
                FormRegistry.OpacityForm = New Frm_Opacity()
                FormRegistry.ShowControlForm.SetCtrl(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132927)), ManifestDataHolder.GetString2(388341), Nothing)
                FormStartPositionSetter.SetStartPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(377176), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)
                Dim rr11 As System.Windows.Forms.DialogResult
                rr11 = DialogRunner.ShowDialog(FormRegistry.OpacityForm)
                If RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377180) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377184)), Value_frmCtrl)
                ElseIf RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377188) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377192)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377196)), Value_frmCtrl)
                End If
                EditorHtmlSetter.SetEditorValue(HtmlEditor1, Value_frmCtrl)
                RefreshNodeEditor(Nothing, Nothing)
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377200))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(129668)))) Then
                ' Seventh type. From here through the branch for GetString2(132701), the marker
                ' side uses NormalizeKey and the control key is the raw marker, as for the fourth
                ' type.
                FormRegistry.ShowControlForm = New frm_ShowCtlr()
                FormRegistry.OpacityForm = New Frm_Opacity()
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(129668), ManifestDataHolder.GetString2(388341), Nothing)
                FormStartPositionSetter.SetStartPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(377204), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)
                Dim rr18 As System.Windows.Forms.DialogResult
                rr18 = DialogRunner.ShowDialog(FormRegistry.OpacityForm)
                If RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377208) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377212)), Value_frmCtrl)
                ElseIf RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377216) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377220)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377224)), Value_frmCtrl)
                End If
                EditorHtmlSetter.SetEditorValue(HtmlEditor1, Value_frmCtrl)
                RefreshNodeEditor(Nothing, Nothing)
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377228))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132630)))) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr()
                FormRegistry.OpacityForm = New Frm_Opacity()
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132630), ManifestDataHolder.GetString2(388341), Nothing)
                FormStartPositionSetter.SetStartPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(377232), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)
                Dim rr20 As System.Windows.Forms.DialogResult
                rr20 = DialogRunner.ShowDialog(FormRegistry.OpacityForm)
                If RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377236) Then
                    ' Traced for this type: a mode equal to GetInt(377236) writes to the column at
                    ' GetInt(377240), a mode equal to GetInt(377244) writes to GetInt(377248), and
                    ' anything else writes to GetInt(377252).
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377240)), Value_frmCtrl)
                ElseIf RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377244) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377248)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377252)), Value_frmCtrl)
                End If
                EditorHtmlSetter.SetEditorValue(HtmlEditor1, Value_frmCtrl)
                RefreshNodeEditor(Nothing, Nothing)
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377256))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132653)))) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr()
                FormRegistry.OpacityForm = New Frm_Opacity()
                ' Same shape as the seventh and eighth types. Only the marker, the cell key, the
                ' start position key and the mode and column keys differ.
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132653), ManifestDataHolder.GetString2(388341), Nothing)
                FormStartPositionSetter.SetStartPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(377260), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)
                Dim rr5 As System.Windows.Forms.DialogResult
                rr5 = DialogRunner.ShowDialog(FormRegistry.OpacityForm)
                If RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377264) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377268)), Value_frmCtrl)
                ElseIf RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377272) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377276)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377280)), Value_frmCtrl)
                End If
                EditorHtmlSetter.SetEditorValue(HtmlEditor1, Value_frmCtrl)
                RefreshNodeEditor(Nothing, Nothing)
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377284))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132682)))) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr()
                FormRegistry.OpacityForm = New Frm_Opacity()
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132682), ManifestDataHolder.GetString2(388341), Nothing)
                FormStartPositionSetter.SetStartPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(377288), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)
                Dim rr6 As System.Windows.Forms.DialogResult
                rr6 = DialogRunner.ShowDialog(FormRegistry.OpacityForm)

                ' This branch writes one fixed column whatever the mode.
                CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377292)), Value_frmCtrl)
                ' The editor still receives Value_frmCtrl, so the grid and the editor agree for
                ' this type as for the others, even though its column is fixed.
                EditorHtmlSetter.SetEditorValue(HtmlEditor1, Value_frmCtrl)
                RefreshNodeEditor(Nothing, Nothing)
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377296))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132701)))) Then
                ' This is the last test whose cell text skips StringConverter2.AsString. From the
                ' next test on, the cell side is wrapped in AsString.
                FormRegistry.ShowControlForm = New frm_ShowCtlr()
                FormRegistry.OpacityForm = New Frm_Opacity()
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132701), ManifestDataHolder.GetString2(388341), Nothing)
                FormStartPositionSetter.SetStartPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(377300), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)
                Dim rr13 As System.Windows.Forms.DialogResult
                rr13 = DialogRunner.ShowDialog(FormRegistry.OpacityForm)
                If RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377304) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377308)), Value_frmCtrl)
                ElseIf RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377312) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377316)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377320)), Value_frmCtrl)
                End If
                EditorHtmlSetter.SetEditorValue(HtmlEditor1, Value_frmCtrl)
                RefreshNodeEditor(Nothing, Nothing)
            ElseIf StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377324)))))), ManifestDataHolder.GetString2(132732)) Then
                ' From this test through the one for GetString2(134244), the marker is compared
                ' without NormalizeKey, as for the third type, while the cell text is still
                ' normalised.
                FormRegistry.ShowControlForm = New frm_ShowCtlr()
                FormRegistry.OpacityForm = New Frm_Opacity()
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132732), ManifestDataHolder.GetString2(388341), Nothing)
                FormStartPositionSetter.SetStartPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(377328), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)
                Dim rr12 As System.Windows.Forms.DialogResult
                rr12 = DialogRunner.ShowDialog(FormRegistry.OpacityForm)
                If RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377332) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377336)), Value_frmCtrl)
                ElseIf RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377340) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377344)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377348)), Value_frmCtrl)
                End If
                EditorHtmlSetter.SetEditorValue(HtmlEditor1, Value_frmCtrl)
                RefreshNodeEditor(Nothing, Nothing)
            ElseIf StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377352)))))), ManifestDataHolder.GetString2(132763)) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr()
                FormRegistry.OpacityForm = New Frm_Opacity()
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132763), ManifestDataHolder.GetString2(388341), Nothing)
                FormStartPositionSetter.SetStartPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(377356), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)
                Dim rr14 As System.Windows.Forms.DialogResult
                rr14 = DialogRunner.ShowDialog(FormRegistry.OpacityForm)
                If RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377360) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377364)), Value_frmCtrl)
                ElseIf RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377368) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377372)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377376)), Value_frmCtrl)
                End If
                EditorHtmlSetter.SetEditorValue(HtmlEditor1, Value_frmCtrl)
                RefreshNodeEditor(Nothing, Nothing)
            ElseIf StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377380)))))), ManifestDataHolder.GetString2(132972)) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr()
                FormRegistry.OpacityForm = New Frm_Opacity()
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132972), ManifestDataHolder.GetString2(388341), Nothing)
                FormStartPositionSetter.SetStartPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(377384), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)
                Dim rr15 As System.Windows.Forms.DialogResult
                ' Because the checks are tried in order, this dialog opens only when the cells
                ' read by the thirteen earlier tests contained none of their markers.
                rr15 = DialogRunner.ShowDialog(FormRegistry.OpacityForm)
                If RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377388) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377392)), Value_frmCtrl)
                ElseIf RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377396) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377400)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377404)), Value_frmCtrl)
                End If
                EditorHtmlSetter.SetEditorValue(HtmlEditor1, Value_frmCtrl)
                RefreshNodeEditor(Nothing, Nothing)
            ElseIf StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377408)))))), ManifestDataHolder.GetString2(133861)) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr()
                FormRegistry.OpacityForm = New Frm_Opacity()
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(133861), ManifestDataHolder.GetString2(388341), Nothing)
                FormStartPositionSetter.SetStartPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(377412), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)
                Dim rr17 As System.Windows.Forms.DialogResult
                ' Each test reads its own column key. A row can therefore reach this branch
                ' because earlier markers were absent from the columns those tests read, even if
                ' one of them appears in another column.
                rr17 = DialogRunner.ShowDialog(FormRegistry.OpacityForm)
                If RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377416) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377420)), Value_frmCtrl)
                ElseIf RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377424) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377428)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377432)), Value_frmCtrl)
                End If
                EditorHtmlSetter.SetEditorValue(HtmlEditor1, Value_frmCtrl)
                RefreshNodeEditor(Nothing, Nothing)
            ElseIf StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377436)))))), ManifestDataHolder.GetString2(133904)) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr()
                FormRegistry.OpacityForm = New Frm_Opacity()
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(133904), ManifestDataHolder.GetString2(388341), Nothing)
                FormStartPositionSetter.SetStartPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(377440), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)
                Dim rr19 As System.Windows.Forms.DialogResult
                rr19 = DialogRunner.ShowDialog(FormRegistry.OpacityForm)
                If RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377444) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377448)), Value_frmCtrl)
                ElseIf RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377452) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377456)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377460)), Value_frmCtrl)
                End If
                EditorHtmlSetter.SetEditorValue(HtmlEditor1, Value_frmCtrl)
                RefreshNodeEditor(Nothing, Nothing)
            ElseIf StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377464)))))), ManifestDataHolder.GetString2(134244)) Then
                FormRegistry.ShowControlForm = New frm_ShowCtlr()
                FormRegistry.OpacityForm = New Frm_Opacity()
                ' The control key is the same raw marker the test searched for. This holds for
                ' every test from the twelfth type up to this one.
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(134244), ManifestDataHolder.GetString2(388341), Nothing)
                FormStartPositionSetter.SetStartPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(377468), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)
                Dim rr21 As System.Windows.Forms.DialogResult
                rr21 = DialogRunner.ShowDialog(FormRegistry.OpacityForm)
                If RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377472) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377476)), Value_frmCtrl)
                ElseIf RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377480) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377484)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377488)), Value_frmCtrl)
                End If
                EditorHtmlSetter.SetEditorValue(HtmlEditor1, Value_frmCtrl)
                RefreshNodeEditor(Nothing, Nothing)
            ElseIf StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377492)))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134209))) Then
                ' Last type. The marker side is NormalizeKey without an AsString wrapper, the
                ' reverse of the fourth to eleventh tests, where the wrapper sits on the marker
                ' side and not on the cell side.
                FormRegistry.ShowControlForm = New frm_ShowCtlr()
                FormRegistry.OpacityForm = New Frm_Opacity()
                ' As in the branch above, the control key is the normalised marker used in the
                ' match.
                FormRegistry.ShowControlForm.SetCtrl(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(134209)), ManifestDataHolder.GetString2(388341), Nothing)
                FormStartPositionSetter.SetStartPosition(FormRegistry.ShowControlForm, CType(ManifestKeyHolder.GetInt(377496), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)
                Dim rr22 As System.Windows.Forms.DialogResult
                rr22 = DialogRunner.ShowDialog(FormRegistry.OpacityForm)
                If RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377500) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377504)), Value_frmCtrl)
                ElseIf RowIndexer.ToInt32(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(377508) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377512)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377516)), Value_frmCtrl)
                End If
                ' Like the first type, the last one stores its result in the grid cell chosen by
                ' the mode, then in the editor, then calls RefreshNodeEditor.
                EditorHtmlSetter.SetEditorValue(HtmlEditor1, Value_frmCtrl)
                RefreshNodeEditor(Nothing, Nothing)
            Else
                If StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(377520)))))), ManifestDataHolder.GetString2(129509)) Then
                End If
            End If
            ' Also passes through the Finally block.
            Exit Sub
        Catch ex As Exception
            ' The exception is logged and passed to the recovery routine; it does not leave this
            ' handler. A failure after a dialog closes can leave the cell or the editor without
            ' the new value.
            ErrorLogger.LogException(ex)
            ' Runs after the log call, so the exception is recorded before recovery begins. It
            ' takes no argument, so it works without the details held in ex.
            ErrorHandler.Recover()
        Finally
            ' Cleared on every exit, so FormRegistry never holds forms from a click that has
            ' finished.
            FormRegistry.OpacityForm = Nothing
            ' On the link path and when no marker matches, this call created no forms, yet both
            ' slots are still set to Nothing. Any forms left there by other code are therefore
            ' dropped as well.
            FormRegistry.ShowControlForm = Nothing
        End Try
    End Sub

End Class
