Imports App

Partial Public Class Frm_WordRev
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The branch taken depends on the current node's cell contents and on the current column
    ''' index. Of the event itself, only the coordinates are used.
    ''' </summary>
    Private Sub HandleCellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs)

        ' Any exception ends the handler with no message shown. The Finally block still runs, so a
        ' failure in any branch leaves no form references behind in FormRegistry.
        Try
            ' When e is Nothing, the coordinates from the previous click stay in place and the
            ' rest of the handler still runs.
            If Not e Is Nothing Then
                _mouseX = e.X
                _columnCount = e.Y
            End If

            ' Editor visibility is set from a looked-up flag before any branching, so it applies
            ' on every click, including clicks that match none of the keys.
            Call EditorVisibilitySetter.SetEditorVisible(HtmlEditor1, EnumLookup.GetInt(474696) <> 0)

            ' The current cell's column index chooses which of two cells of the current node
            ' supplies the starting value of Value_frmCtrl. Each matching branch below makes a
            ' similar column choice again when writing back.
            If RowIndexer.ToIndex(TreeGridCellReader.GetCurrentCell(Me.tgv_Taxonomy)) = EnumLookup.GetInt(474700) Then
                ' Value_frmCtrl is a form field, so the value read here outlives the click. When
                ' no branch matches, the field is left holding this cell's text.
                Value_frmCtrl = StringConverter.ToText(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474704))))
            Else
                Value_frmCtrl = StringConverter.ToText(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474708))))
            End If

            ' New instances replace whatever FormRegistry held. The Finally block sets both back
            ' to Nothing, so these references exist only while this handler runs, including while
            ' the dialog is open.
            FormRegistry.ShowControlForm = New frm_ShowCtlr()
            FormRegistry.OpacityForm = New Frm_Opacity()

            ' Keys are tested in order with StringMatcher.Contains, so a cell whose text matches
            ' several keys is handled by the first matching branch only, and reordering branches
            ' changes behaviour. This first test prepares the cell through SessionState.Clean and
            ' TextConverter.Normalize, while every later test goes through KeyConverter.ToKey.
            If StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(TextConverter.Normalize(SessionState.Clean(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474712))))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(133362)))) Then
                ' ShowControlForm is configured and positioned here, but this handler only shows
                ' OpacityForm. ShowControlForm stays reachable through FormRegistry while that
                ' dialog is open.
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(133362), ManifestDataHolder.GetString2(388341), Nothing)
                ' The start position is cast from a looked-up integer to FormStartPosition. Each
                ' branch uses its own lookup, so positions can differ per key.
                Call FormPositioner.SetStartPosition(FormRegistry.ShowControlForm, CType(EnumLookup.GetInt(474716), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)

                ' ShowDialog blocks until OpacityForm closes. The result is not examined, so the
                ' write-back below runs however the dialog was closed.
                Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.OpacityForm)

                ' The current column is read again at this point rather than reused from the first
                ' read, so the write target follows the current cell as it is after the dialog.
                If RowIndexer.ToIndex(TreeGridCellReader.GetCurrentCell(Me.tgv_Taxonomy)) = EnumLookup.GetInt(474720) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474724)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474728)), Value_frmCtrl)
                End If
                ' Value_frmCtrl goes to both the grid and HtmlEditor1 as it stands after the
                ' dialog. Nothing in this handler changes it between the initial read and this
                ' write, so any change comes from code run during the dialog.
                Call EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                ' Both arguments are Nothing, so OnApplyTaxonomyClick must not rely on its sender
                ' or event args.
                Call OnApplyTaxonomyClick(Nothing, Nothing)

            ElseIf StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474732)))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(130348)))) Then
                ' This is the only branch that passes a table, taken from AppSettings.ArchiveData,
                ' to SetCtrl. The first argument it passes is a different looked-up key from the
                ' one its test matched on.
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(119540), ManifestDataHolder.GetString2(388341), TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ArchiveData), ManifestDataHolder.GetString2(388350)))
                Call FormPositioner.SetStartPosition(FormRegistry.ShowControlForm, CType(EnumLookup.GetInt(474736), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)

                Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.OpacityForm)

                If RowIndexer.ToIndex(TreeGridCellReader.GetCurrentCell(Me.tgv_Taxonomy)) = EnumLookup.GetInt(474740) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474744)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474748)), Value_frmCtrl)
                End If
                Call EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                Call OnApplyTaxonomyClick(Nothing, Nothing)

            ElseIf StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474752)))))), ManifestDataHolder.GetString2(132163)) Then
                ' This test compares against the looked-up key without NormalizeKey, unlike the
                ' two branches before it. The key must therefore already be in the form the
                ' normalized cell text takes.
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132163), ManifestDataHolder.GetString2(388341), Nothing)
                Call FormPositioner.SetStartPosition(FormRegistry.ShowControlForm, CType(EnumLookup.GetInt(474756), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)

                Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.OpacityForm)

                If RowIndexer.ToIndex(TreeGridCellReader.GetCurrentCell(Me.tgv_Taxonomy)) = EnumLookup.GetInt(474760) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474764)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474768)), Value_frmCtrl)
                End If
                Call EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                Call OnApplyTaxonomyClick(Nothing, Nothing)

            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474772))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132548)))) Then
                ' From this branch on, several tests pass the normalized cell text straight to the
                ' matcher without StringConverter2.AsString. The keys are still passed through
                ' NormalizeKey.
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132548), ManifestDataHolder.GetString2(388341), Nothing)
                Call FormPositioner.SetStartPosition(FormRegistry.ShowControlForm, CType(EnumLookup.GetInt(474776), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)

                Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.OpacityForm)

                If RowIndexer.ToIndex(TreeGridCellReader.GetCurrentCell(Me.tgv_Taxonomy)) = EnumLookup.GetInt(474780) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474784)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474788)), Value_frmCtrl)
                End If
                Call EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                Call OnApplyTaxonomyClick(Nothing, Nothing)

            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474792))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(388371)))) Then
                ' This branch and the next pass the NormalizeKey form of the key to SetCtrl,
                ' whereas the other branches pass the key exactly as looked up.
                FormRegistry.ShowControlForm.SetCtrl(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(388371)), ManifestDataHolder.GetString2(388341), Nothing)
                Call FormPositioner.SetStartPosition(FormRegistry.ShowControlForm, CType(EnumLookup.GetInt(474796), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)

                Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.OpacityForm)

                If RowIndexer.ToIndex(TreeGridCellReader.GetCurrentCell(Me.tgv_Taxonomy)) = EnumLookup.GetInt(474800) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474804)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474808)), Value_frmCtrl)
                End If
                Call EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                Call OnApplyTaxonomyClick(Nothing, Nothing)

            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474812))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132927)))) Then
                FormRegistry.ShowControlForm.SetCtrl(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132927)), ManifestDataHolder.GetString2(388341), Nothing)
                Call FormPositioner.SetStartPosition(FormRegistry.ShowControlForm, CType(EnumLookup.GetInt(474816), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)

                Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.OpacityForm)

                If RowIndexer.ToIndex(TreeGridCellReader.GetCurrentCell(Me.tgv_Taxonomy)) = EnumLookup.GetInt(474820) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474824)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474828)), Value_frmCtrl)
                End If
                Call EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                Call OnApplyTaxonomyClick(Nothing, Nothing)

            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474832))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(129668)))) Then
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(129668), ManifestDataHolder.GetString2(388341), Nothing)
                Call FormPositioner.SetStartPosition(FormRegistry.ShowControlForm, CType(EnumLookup.GetInt(474836), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)

                Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.OpacityForm)

                If RowIndexer.ToIndex(TreeGridCellReader.GetCurrentCell(Me.tgv_Taxonomy)) = EnumLookup.GetInt(474840) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474844)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474848)), Value_frmCtrl)
                End If
                Call EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                Call OnApplyTaxonomyClick(Nothing, Nothing)

            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474852))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132630)))) Then
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132630), ManifestDataHolder.GetString2(388341), Nothing)
                Call FormPositioner.SetStartPosition(FormRegistry.ShowControlForm, CType(EnumLookup.GetInt(474856), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)

                Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.OpacityForm)

                If RowIndexer.ToIndex(TreeGridCellReader.GetCurrentCell(Me.tgv_Taxonomy)) = EnumLookup.GetInt(474860) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474864)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474868)), Value_frmCtrl)
                End If
                Call EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                Call OnApplyTaxonomyClick(Nothing, Nothing)

            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474872))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132653)))) Then
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132653), ManifestDataHolder.GetString2(388341), Nothing)
                Call FormPositioner.SetStartPosition(FormRegistry.ShowControlForm, CType(EnumLookup.GetInt(474876), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)

                Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.OpacityForm)

                If RowIndexer.ToIndex(TreeGridCellReader.GetCurrentCell(Me.tgv_Taxonomy)) = EnumLookup.GetInt(474880) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474884)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474888)), Value_frmCtrl)
                End If
                Call EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                Call OnApplyTaxonomyClick(Nothing, Nothing)

            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474892))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132682)))) Then
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132682), ManifestDataHolder.GetString2(388341), Nothing)
                Call FormPositioner.SetStartPosition(FormRegistry.ShowControlForm, CType(EnumLookup.GetInt(474896), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)

                Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.OpacityForm)

                ' Unlike every other matching branch, this one writes Value_frmCtrl to one fixed
                ' cell without checking the current column. The column where the click landed does
                ' not affect where the value goes.
                CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474900)), Value_frmCtrl)
                Call EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                Call OnApplyTaxonomyClick(Nothing, Nothing)

            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474904))))), StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132701)))) Then
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132701), ManifestDataHolder.GetString2(388341), Nothing)
                Call FormPositioner.SetStartPosition(FormRegistry.ShowControlForm, CType(EnumLookup.GetInt(474908), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)

                Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.OpacityForm)

                If RowIndexer.ToIndex(TreeGridCellReader.GetCurrentCell(Me.tgv_Taxonomy)) = EnumLookup.GetInt(474912) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474916)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474920)), Value_frmCtrl)
                End If
                Call EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                Call OnApplyTaxonomyClick(Nothing, Nothing)

            ElseIf StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474924)))))), ManifestDataHolder.GetString2(132732)) Then
                ' This and the remaining matching branches compare against looked-up keys without
                ' NormalizeKey, as the third branch does.
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132732), ManifestDataHolder.GetString2(388341), Nothing)
                Call FormPositioner.SetStartPosition(FormRegistry.ShowControlForm, CType(EnumLookup.GetInt(474928), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)

                Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.OpacityForm)

                If RowIndexer.ToIndex(TreeGridCellReader.GetCurrentCell(Me.tgv_Taxonomy)) = EnumLookup.GetInt(474932) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474936)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474940)), Value_frmCtrl)
                End If
                Call EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                Call OnApplyTaxonomyClick(Nothing, Nothing)

            ElseIf StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474944)))))), ManifestDataHolder.GetString2(132763)) Then
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132763), ManifestDataHolder.GetString2(388341), Nothing)
                Call FormPositioner.SetStartPosition(FormRegistry.ShowControlForm, CType(EnumLookup.GetInt(474948), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)

                Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.OpacityForm)

                If RowIndexer.ToIndex(TreeGridCellReader.GetCurrentCell(Me.tgv_Taxonomy)) = EnumLookup.GetInt(474952) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474956)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474960)), Value_frmCtrl)
                End If
                Call EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                Call OnApplyTaxonomyClick(Nothing, Nothing)

            ElseIf StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474964)))))), ManifestDataHolder.GetString2(132972)) Then
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(132972), ManifestDataHolder.GetString2(388341), Nothing)
                Call FormPositioner.SetStartPosition(FormRegistry.ShowControlForm, CType(EnumLookup.GetInt(474968), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)

                Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.OpacityForm)

                If RowIndexer.ToIndex(TreeGridCellReader.GetCurrentCell(Me.tgv_Taxonomy)) = EnumLookup.GetInt(474972) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474976)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474980)), Value_frmCtrl)
                End If
                Call EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                Call OnApplyTaxonomyClick(Nothing, Nothing)

            ElseIf StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474984)))))), ManifestDataHolder.GetString2(133861)) Then
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(133861), ManifestDataHolder.GetString2(388341), Nothing)
                Call FormPositioner.SetStartPosition(FormRegistry.ShowControlForm, CType(EnumLookup.GetInt(474988), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)

                Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.OpacityForm)

                If RowIndexer.ToIndex(TreeGridCellReader.GetCurrentCell(Me.tgv_Taxonomy)) = EnumLookup.GetInt(474992) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(474996)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(475000)), Value_frmCtrl)
                End If
                Call EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                Call OnApplyTaxonomyClick(Nothing, Nothing)

            ElseIf StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(475004)))))), ManifestDataHolder.GetString2(133904)) Then
                FormRegistry.ShowControlForm.SetCtrl(ManifestDataHolder.GetString2(133904), ManifestDataHolder.GetString2(388341), Nothing)
                Call FormPositioner.SetStartPosition(FormRegistry.ShowControlForm, CType(EnumLookup.GetInt(475008), FormStartPosition))
                Frm_Opacity.FormType = ManifestDataHolder.GetString2(388341)

                Dim result As DialogResult = DialogRunner.ShowDialog(FormRegistry.OpacityForm)

                If RowIndexer.ToIndex(TreeGridCellReader.GetCurrentCell(Me.tgv_Taxonomy)) = EnumLookup.GetInt(475012) Then
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(475016)), Value_frmCtrl)
                Else
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(475020)), Value_frmCtrl)
                End If
                Call EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                Call OnApplyTaxonomyClick(Nothing, Nothing)

            ElseIf Not StringMatcher.Contains(StringConverter2.AsString(TextNormalizer.Normalize(KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(475024)))))), ManifestDataHolder.GetString2(129509)) Then

                ' This runs only when no key matched and the cell text also fails this last test.
                ' Both freshly created forms are then closed without having been shown. If the
                ' text does pass this test, nothing is closed and the Finally block only drops the
                ' references.
                Call FormCloser.CloseForm(FormRegistry.OpacityForm)
                Call FormCloser.CloseForm(FormRegistry.ShowControlForm)

            End If

        Catch ex As Exception
        Finally
            ' This runs after every branch and after a caught exception. The registry therefore
            ' never keeps these forms once the click is handled, and only code running during this
            ' handler, such as during the dialog, can find them there.
            FormRegistry.OpacityForm = Nothing
            FormRegistry.ShowControlForm = Nothing
        End Try

    End Sub


    ''' <summary>
    ''' The branches form an If/ElseIf chain on e.KeyCode, so only the first matching branch runs.
    ''' The first and last branches require Control; the three in between ignore modifier keys.
    ''' </summary>
    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

        ' VB evaluates the comparison before And, so this reads as e.Control And (e.KeyCode =
        ' key). Without Control held, the same key falls through to the later tests.
        If e.Control And e.KeyCode = EnumLookup.GetInt(475028) Then

            ' Any exception from reading the cell, parsing the index or walking the bookmarks is
            ' caught here and ignored without a message.
            Try

                Dim x As Object = NodeAccessor.GetCells(Me.tgv_Taxonomy.CurrentNode)

                ' The index is taken from the part of a cell's text before a marker and rounded to
                ' an integer. It must equal _selectedIndex before any bookmark is searched.
                Dim llINdex As Integer = CInt(IntegerConverter.RoundValue(NumberConverter.Format(GetTextBeforeMarker(KeyConverter.ToKey(x(EnumLookup.GetInt(475040)))))))
                ' On a mismatch the user sees a message that embeds the name from LookupNodeName.
                ' When that name is empty, a fixed message is shown instead. No Word selection
                ' happens in either case.
                If llINdex <> _selectedIndex Then
                    Dim nodeName As String = LookupNodeName(llINdex)
                    If StringConverter2.AsString(nodeName) <> "" Then
                        Dim result As DialogResult = MessageDisplayer.Show(ManifestDataHolder.GetString2(388414) & nodeName & ManifestDataHolder.GetString2(12688))
                    Else
                        Dim result As DialogResult = MessageDisplayer.Show(ManifestDataHolder.GetString2(388441))
                    End If
                    Exit Sub
                End If

                ' The loop runs up to and including Bookmarks.Count and stops at the first
                ' bookmark whose name matches the node's text. Bookmarks later in the collection
                ' are not examined after a hit.
                For i As Integer = EnumLookup.GetInt(475048) To WordControl.document.Bookmarks.Count Step EnumLookup.GetInt(475064)
                    Dim y As Object = NodeAccessor.GetCells(Me.tgv_Taxonomy.CurrentNode)

                    Dim xxClData As String = TextNormalizer.Normalize(KeyConverter.ToKey(y(EnumLookup.GetInt(475060))))

                    ' lineNumber comes from _selectedIndex, which the check above has already made
                    ' equal to the index parsed from the node.
                    Dim lineNumber As String = IndexFormatter.ToText(_selectedIndex)
                    Dim separator As String = ManifestDataHolder.GetString2(59025)

                    Dim oBookmark As Word.Bookmark = WordControl.document.Bookmarks.Item(i)

                    ' The searched pattern is _selectedIndex, the separator and the normalized
                    ' bookmark name joined together. With _selectedIndex 12, a bookmark named Ab
                    ' matches cell text containing 12, the separator and Ab. Cell text naming Abc
                    ' therefore also matches Ab, and whichever such bookmark comes first in the
                    ' collection wins.
                    If StringMatcher.Contains(xxClData, lineNumber & separator & TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(oBookmark.Name)))) Then

                        ' The document range from the bookmark's Start to its End is selected, and
                        ' then Word's application window is activated.
                        WordControl.document.Range(WordControl.document.Bookmarks.Item(i).Range.Start,
                                                   WordControl.document.Bookmarks.Item(i).Range.End).Select()

                        WordControl.document.Application.Activate()
                        Exit For
                    End If
                Next
            Catch ex As Exception
            End Try

        ElseIf e.KeyCode = EnumLookup.GetInt(475068) Then
            ' With _autoExpand set, CollectBookmarkNodes runs on the current node before its value
            ' is updated.
            If _autoExpand Then Call CollectBookmarkNodes(Me.tgv_Taxonomy.CurrentNode)

            ' The current column chooses whether AppSettings.Current or AppSettings.Original is
            ' parsed and passed on. UpdateNodeValue compares that number with Original again to
            ' pick which cell to clear.
            If RowIndexer.ToIndex(TreeGridCellReader.GetCurrentCell(Me.tgv_Taxonomy)) = EnumLookup.GetInt(475072) Then
                Call UpdateNodeValue(Me.tgv_Taxonomy.CurrentNode, TextNumberParser.ToDouble(AppSettings.Current))
            Else
                Call UpdateNodeValue(Me.tgv_Taxonomy.CurrentNode, TextNumberParser.ToDouble(AppSettings.Original))
            End If

            ' No code follows the If chain, so this Exit Sub and the one after the copy only
            ' matter if code is later added after the chain: it would be skipped for this key and
            ' for a copy.
            Exit Sub

        ElseIf e.KeyCode = EnumLookup.GetInt(475076) Then

            Dim x As Object = NodeAccessor.GetCells(Me.tgv_Taxonomy.CurrentNode)

            ' The copy happens only when the node's text passes this key test; otherwise the key
            ' press does nothing.
            If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(x(EnumLookup.GetInt(475088)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132478))) Then

                Call CopySelectedContent()

                Exit Sub
            End If

        ElseIf e.KeyCode = EnumLookup.GetInt(475092) Then

            ' The state of one cell is changed first. The grid's current cell is then moved to a
            ' cell of the current node. Both cells are chosen by looked-up column indexes.
            Call NodeCellReadOnlySetter.SetCellState(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(475096)), EnumLookup.GetInt(475100) <> 0)
            Call GridCurrentCellSetter.Apply(Me.tgv_Taxonomy, CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(475104)))

        ElseIf e.Control And e.KeyCode = EnumLookup.GetInt(475108) Then

            ' This guard matters because ExpandAll dereferences its argument immediately.
            If Not Me.tgv_Taxonomy.CurrentNode Is Nothing Then
                Call ExpandAll(Me.tgv_Taxonomy.CurrentNode)
            End If

        End If
    End Sub


    ''' <summary>
    ''' The traversal is depth-first and pre-order: each node is expanded before its children are
    ''' visited, with one call frame per tree level.
    ''' </summary>
    Private Sub ExpandAll(ByVal n As AdvancedDataGridView.TreeGridNode)

        Dim lReturn As Boolean

        lReturn = n.Expand()
        For Each l As AdvancedDataGridView.TreeGridNode In n.Nodes
            ExpandAll(l)
        Next
    End Sub


    ''' <summary>
    ''' Persists a number for node n through _remoteServer, clears one of two cells of n and clears
    ''' the editor, then saves. n is passed ByRef, but the reference itself is never reassigned.
    ''' </summary>
    Private Sub UpdateNodeValue(ByRef n As AdvancedDataGridView.TreeGridNode, ByVal lcolindex As Double)
        Try
            Dim lcmd As OleDbCommand = New OleDbCommand()

            With lcmd
                ' The command text is a looked-up prefix, one cell of the node as text, a
                ' looked-up middle part and lcolindex formatted by DoubleFormatter, joined
                ' together. The OleDbCommand only carries this text to CommandTextReader.
                .CommandText = ManifestDataHolder.GetString2(217353) & SessionState.ToStr(NodeAccessor.GetCells(n)(EnumLookup.GetInt(475120))) & ManifestDataHolder.GetString2(21329) & DoubleFormatter.ToText(lcolindex)
            End With

            ' The connection is initialised on every call from the configured connection, the
            ' connection string followed by the source path, and the current user name.
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.GetUserName(), EnumLookup.GetInt(475124))

            ' The execute result is compared with a looked-up value and combined with whether
            ' AppSettings.ConnectionStatus is empty. When that combined check fails, the status
            ' text is shown, but the method goes on to clear and save either way.
            If Not BoolConverter2.ToBoolean(BoolConverter.Combine(OperatorEqualityComparer.Compare(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, CommandTextReader.FromCommand(lcmd), AppSettings.ConnectionStatus, Nothing), EnumLookup.GetInt(475128), EnumLookup.GetInt(475132) <> 0), StringConverter2.AsString(AppSettings.ConnectionStatus) = "")) Then
                Dim result As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
            End If

            ' The cleared cell depends on whether lcolindex equals the parsed Original. When
            ' Current and Original parse to the same number, this branch is taken even if the key
            ' was pressed in the Current column.
            If TextNumberParser.ToDouble(AppSettings.Original) = lcolindex Then
                ' Both branches clear HtmlEditor1 the same way; only the target cell differs.
                CellWriter.SetValue(CellCollectionAccessor.GetCell(n.Cells, EnumLookup.GetInt(475144)), "")
                Call HtmlEditorClearer.SetText(HtmlEditor1, "")
            Else
                CellWriter.SetValue(CellCollectionAccessor.GetCell(n.Cells, EnumLookup.GetInt(475148)), "")
                Call HtmlEditorClearer.SetText(HtmlEditor1, "")
            End If
            ' Saving runs last. An exception earlier in the method skips it, and the Catch
            ' shows the error message.
            Call SaveDocumentToServer(Nothing, Nothing)
        Catch ex As Exception
            ' Errors are not rethrown, so HandleKeyDown always returns normally after calling this
            ' method.
            Dim result As DialogResult = MessageDisplayer.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a drag of text from the current node when that node's default style passes a check
    ''' and the press is over a qualifying row.
    ''' </summary>
    Private Sub HandleMouseDown(sender As Object, e As MouseEventArgs)
        ' The style check compares through ObjectEqualityChecker against DefaultStyle.GetTrue().
        ' When it fails, the mouse press starts no drag.
        If ObjectEqualityChecker.IsEqual(StyleColorReader.HasChildren(DefaultCellStyleReader.GetDefaultCellStyle(Me.tgv_Taxonomy.CurrentNode)), DefaultStyle.GetTrue()) Then
            Dim hit As DataGridView.HitTestInfo = tgv_Taxonomy.HitTest(e.X, e.Y)
            ' HitTest reports RowIndex -1 when the point is not over a row. The looked-up lower
            ' bound on RowIndex decides which hits may start a drag.
            If hit.RowIndex >= EnumLookup.GetInt(475152) Then
                ' The cast needs the hit row's bound item to be a DataRowView or Nothing; any
                ' other type raises an InvalidCastException.
                Dim ltreenode As DataRowView = CType(BoundItemReader.GetBoundItem(Me.tgv_Taxonomy.Rows(hit.RowIndex)), DataRowView)

                ' The dragged text comes from the current node, not from the hit row. It is one
                ' cell's value with one looked-up substring replaced by another, wrapped on both
                ' sides by the same looked-up delimiter. DoDragDrop blocks until the drop
                ' completes or is cancelled, and the allowed effects come from a looked-up value.
                Dim effect As DragDropEffects = tgv_Taxonomy.DoDragDrop(ManifestDataHolder.GetString2(58819) & StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(CellAccessor.GetColumnValue(CellCollectionAccessor.GetCell(Me.tgv_Taxonomy.CurrentNode.Cells, EnumLookup.GetInt(475156))))), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(59025)) & ManifestDataHolder.GetString2(58819), CType(EnumLookup.GetInt(475160), DragDropEffects))
            End If

        End If

    End Sub


    ''' <summary>
    ''' Filters one _dataSet table by an expression built from a looked-up prefix, one cell of n and
    ''' a looked-up suffix. It returns one of two looked-up flags depending on whether the row count
    ''' exceeds a looked-up threshold.
    ''' </summary>
    Private Function HasChildRecords(ByVal n As AdvancedDataGridView.TreeGridNode) As Boolean
        ' The text from SessionState.ToText is joined into the filter expression as returned. A
        ' value that makes the expression invalid causes Select to throw, and HandleNodeExpanding
        ' catches that per child.
        Dim ldatarows() As DataRow = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827)), ManifestDataHolder.GetString2(13509) & SessionState.ToText(NodeAccessor.GetCells(n)(EnumLookup.GetInt(475172))) & ManifestDataHolder.GetString2(12688))
        If ldatarows.Length > EnumLookup.GetInt(475176) Then
            Return EnumLookup.GetInt(475180) <> 0
        Else
            Return EnumLookup.GetInt(475184) <> 0
        End If
    End Function

    ''' <summary>
    ''' Before a node expands, each of its immediate children gets a dot icon or a blank icon.
    ''' Grandchildren are styled only when their own parent expands.
    ''' </summary>
    Private Sub HandleNodeExpanding(ByVal sender As Object, ByVal e As AdvancedDataGridView.ExpandingEventArgs) Handles tgv_Taxonomy.NodeExpanding
        For Each l As AdvancedDataGridView.TreeGridNode In e.Node.Nodes
            ' The Try sits inside the loop, so a failure for one child leaves that child's icon as
            ' it was while the remaining children are still styled.
            Try
                ' And does not short-circuit, so HasChildRecords runs its table query for every
                ' child, even when l.HasChildren is False. Both must be true for the dot icon.
                If HasChildRecords(l) And l.HasChildren Then
                    StyleAppearanceSetter.SetIcon(DefaultCellStyleReader.GetDefaultCellStyle(l), ColorPalette.GetDotIcon())
                Else
                    StyleAppearanceSetter.SetIcon(DefaultCellStyleReader.GetDefaultCellStyle(l), ColorProvider.GetBlankIcon())
                End If

            Catch ex As Exception
            End Try
        Next
    End Sub

End Class
