Imports System.Data.OleDb
Imports App

Partial Public Class Frm_CstmTaggingWord
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles key presses on the taxonomy tree. Each branch compares the pressed key code with a
    ''' value from ManifestKeyHolder, and some branches also require Ctrl through ControlKeyChecker.
    ''' Depending on the key, it reports the document a node belongs to, rewrites a node's tag,
    ''' applies an edit, opens a notes editor and stores its result, or expands a subtree. Branches
    ''' are tested in order, so a press that meets an earlier condition never reaches a later one.
    ''' The Ctrl checks use And, which does not short-circuit, so the key code is read even when
    ''' Ctrl is not held.
    ''' </summary>
    Private Sub OnTaxonomyKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles tgv_Taxonomy.KeyDown
        Dim cells As Object
        Dim indexArgs As Object()
        If ControlKeyChecker.HasControl(e) And CInt(KeyCodeReader.GetKeyCode(e)) = ManifestKeyHolder.GetInt(246396) Then
            Try
                ' Cells are read through late binding. indexArgs is a fresh argument array; its
                ' length and the one slot that gets filled both come from ManifestKeyHolder.
                ' LateIndexReader.InvokeGet uses it to read a single cell of the current node's
                ' Cells. The same pattern repeats through this file, with different keys for each
                ' read.
                cells = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                indexArgs = New Object(ManifestKeyHolder.GetInt(246400) - 1) {}
                indexArgs(ManifestKeyHolder.GetInt(246404)) = ManifestKeyHolder.GetInt(246408)
                ' The cell value is turned into a key, cut down by ExtractAfterSeparator,
                ' formatted and converted to a whole number. Text that does not yield a number
                ' throws, and the Catch below logs it instead of letting the key press fail.
                Dim p_num As Integer = CInt(IntegerConverter.ToWhole(NumberConverter.Format(ExtractAfterSeparator(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing))))))
                ' Nothing is shown when the number equals _documentId. Otherwise LookupValueById
                ' resolves it. The message that embeds the looked-up text is used only when that
                ' text compares as different from the empty string; an empty result falls back to
                ' the fixed message.
                If p_num <> _documentId Then
                    Dim ten As String = LookupValueById(p_num)
                    If App.StringComparer.CompareString(StringConverter2.AsString(ten), "", ManifestKeyHolder.GetInt(246412) <> 0) <> 0 Then
                        Dim result As DialogResult = MessageDisplayer.Show(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(388414), ten, ManifestDataHolder.GetString2(12688)))
                    Else
                        Dim result5 As DialogResult = MessageDisplayer.Show(ManifestDataHolder.GetString2(388441))
                    End If
                End If
            Catch ex As Exception
                ' Any failure while reading the cell or resolving the id is logged and handed to
                ' ErrorHandler.Recover, so the key press ends without an unhandled exception.
                ErrorLogger.LogException(ex)
                ErrorHandler.Recover()
            End Try
        ElseIf CInt(KeyCodeReader.GetKeyCode(e)) = ManifestKeyHolder.GetInt(246416) Then
            ' Bookmarks are removed from the node only while _hasPendingEdit is set, and always
            ' before SaveTagForNode rewrites the node's tag record.
            If _hasPendingEdit Then
                RemoveNodeBookmarks(tgv_Taxonomy.CurrentNode)
            End If
            Dim currentNode As AdvancedDataGridView.TreeGridNode
            ' The current cell's index picks the tag type passed to SaveTagForNode: the
            ' number-format code when it equals the ManifestKeyHolder value, the date-format code
            ' for any other cell. SaveTagForNode clears a different cell for the date code, so
            ' this choice also decides which column is emptied.
            If RowIndexer.GetIndex(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(246420) Then
                currentNode = tgv_Taxonomy.CurrentNode
                SaveTagForNode(currentNode, TextNumberParser.Lookup(AppSettings.DefaultNumberFormat))
            Else
                currentNode = tgv_Taxonomy.CurrentNode
                SaveTagForNode(currentNode, TextNumberParser.Lookup(AppSettings.DefaultDateFormat))
            End If
        ElseIf CInt(KeyCodeReader.GetKeyCode(e)) = ManifestKeyHolder.GetInt(246424) Then
            ' ApplyTaxonomyEdit runs only when the node's normalized cell text contains the
            ' normalized marker text; for any other node this key does nothing.
            cells = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
            indexArgs = New Object(ManifestKeyHolder.GetInt(246428) - 1) {}
            indexArgs(ManifestKeyHolder.GetInt(246432)) = ManifestKeyHolder.GetInt(246436)
            If StringMatcher.Contains(TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132478))) Then
                ApplyTaxonomyEdit()
            End If
        ElseIf CInt(KeyCodeReader.GetKeyCode(e)) = ManifestKeyHolder.GetInt(246440) Then
            ' Opens a notes editor for the current node after two guards. A node whose back color
            ' equals BlankColorProvider's default is skipped. So is a node for which
            ' HasMatchingRows finds rows while a marker test on another cell gives the outcome
            ' named by ManifestKeyHolder.
            Try
                ' The back color is read once, before any cell access. A node still painted with
                ' BlankColorProvider's default leaves the handler at the guard below.
                Dim isDefaultImage As Boolean = ObjectEqualityChecker.AreEqual(StyleBackColorReader.GetValue(DefaultCellStyleReader.GetDefaultCellStyle(tgv_Taxonomy.CurrentNode)), BlankColorProvider.GetDefault())
                cells = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                indexArgs = New Object(ManifestKeyHolder.GetInt(246444) - 1) {}
                indexArgs(ManifestKeyHolder.GetInt(246448)) = ManifestKeyHolder.GetInt(246452)
                ' The cell value is unwrapped, converted to a Double and then to a whole number
                ' before HasMatchingRows receives it. A value that will not convert throws into
                ' the outer Catch, which shows the error.
                Dim hasRows As Boolean = HasMatchingRows(CInt(IntegerConverter.ToWhole(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing))))))
                cells = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                indexArgs = New Object(ManifestKeyHolder.GetInt(246456) - 1) {}
                indexArgs(ManifestKeyHolder.GetInt(246460)) = ManifestKeyHolder.GetInt(246464)
                ' Return here happens inside the Try, so no error is shown and neither editor nor
                ' grid is touched.
                If isDefaultImage Or (hasRows And (If(StringMatcher.Contains(TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(386971))), 1, 0) = ManifestKeyHolder.GetInt(246468))) Then
                    Return
                End If
                cells = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                indexArgs = New Object(ManifestKeyHolder.GetInt(246472) - 1) {}
                indexArgs(ManifestKeyHolder.GetInt(246476)) = ManifestKeyHolder.GetInt(246480)
                ' isNoteType becomes True when any of five cell reads contains its normalized
                ' marker text. Each of these statements runs whatever the earlier result, so a
                ' read that throws still reaches the outer Catch even after an earlier match.
                Dim isNoteType As Boolean = StringMatcher.Contains(TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132478)))
                cells = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                indexArgs = New Object(ManifestKeyHolder.GetInt(246484) - 1) {}
                indexArgs(ManifestKeyHolder.GetInt(246488)) = ManifestKeyHolder.GetInt(246492)
                isNoteType = isNoteType Or StringMatcher.Contains(TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(129496)))
                cells = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                indexArgs = New Object(ManifestKeyHolder.GetInt(246496) - 1) {}
                indexArgs(ManifestKeyHolder.GetInt(246500)) = ManifestKeyHolder.GetInt(246504)
                isNoteType = isNoteType Or StringMatcher.Contains(TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(386971)))
                cells = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                indexArgs = New Object(ManifestKeyHolder.GetInt(246508) - 1) {}
                indexArgs(ManifestKeyHolder.GetInt(246512)) = ManifestKeyHolder.GetInt(246516)
                isNoteType = isNoteType Or StringMatcher.Contains(TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(386992)))
                cells = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                indexArgs = New Object(ManifestKeyHolder.GetInt(246520) - 1) {}
                indexArgs(ManifestKeyHolder.GetInt(246524)) = ManifestKeyHolder.GetInt(246528)
                isNoteType = isNoteType Or StringMatcher.Contains(TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(388498)))
                cells = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                indexArgs = New Object(ManifestKeyHolder.GetInt(246532) - 1) {}
                indexArgs(ManifestKeyHolder.GetInt(246536)) = ManifestKeyHolder.GetInt(246540)
                ' And does not short-circuit, so ConfirmDuplicateTag is called with the cell text
                ' even when isNoteType is False. The editor path runs only when both are True;
                ' otherwise the Else branch below only changes control visibility.
                If isNoteType And ConfirmDuplicateTag(StringConverter.ToText(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing))) Then
                    ' The formatted StatusText gates the whole editor block. When it differs from
                    ' the ManifestKeyHolder constant, nothing further happens for this key.
                    If NumberConverter.Format(AppSettings.StatusText) = ManifestKeyHolder.GetConstant(246544) Then
                        Try
                            ' Which of three editor forms is used depends on files under
                            ' AppPaths2.GetPath(). The first named file wins, the second named
                            ' file selects frm_NotesControlDev, and frm_NotesControl is used when
                            ' neither exists. All three share the caption walk and SendOption call
                            ' but differ in how the result is written back.
                            If FileChecker.Exists(FilterBuilder.BuildFilter(AppPaths2.GetPath(), ManifestDataHolder.GetString2(388517))) Then
                                ' The new instance replaces whatever FormRegistry held, so each
                                ' key press starts with a fresh dialog; its start position and
                                ' top-most flag come from ManifestKeyHolder.
                                FormRegistry.NotesControlNewForm = New frm_NotesControlNew()
                                FormStartPositionSetter.SetStartPosition(FormRegistry.NotesControlNewForm, CType(ManifestKeyHolder.GetInt(246552), FormStartPosition))
                                TopMostSetter.SetOption(FormRegistry.NotesControlNewForm, ManifestKeyHolder.GetInt(246556) <> 0)
                                Dim pathNode As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.CurrentNode
                                Dim notesPath As String = ""
                                ' Builds the dialog caption by walking up from the current node.
                                ' While a node's cell contains the normalized marker text, its
                                ' value is joined as the first part, with the earlier path as the
                                ' second part. The first node without the marker ends the loop and
                                ' is added once more after it. With C under B under A and only C
                                ' and B marked, the text gains C, then B joined before it, then A
                                ' after the loop. If the current node itself is unmarked, the
                                ' caption is just its own value.
                                Do
                                    cells = NodeAccessor.GetCells(pathNode)
                                    indexArgs = New Object(ManifestKeyHolder.GetInt(246560) - 1) {}
                                    indexArgs(ManifestKeyHolder.GetInt(246564)) = ManifestKeyHolder.GetInt(246568)
                                    If Not StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(213833))) Then
                                        Exit Do
                                    End If
                                    ' ConditionalText.Choose supplies either the separator text
                                    ' followed by the path so far, or an empty string. The choice
                                    ' depends on how the path compares with the empty string,
                                    ' checked against a ManifestKeyHolder value rather than zero.
                                    notesPath = StringConverter.ToText(StringJoiner2.Join(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(pathNode.Cells, ManifestKeyHolder.GetInt(246572)))))), ConditionalText.Choose(App.StringComparer.CompareString(StringConverter2.AsString(notesPath), "", ManifestKeyHolder.GetInt(246576) <> 0) <> ManifestKeyHolder.GetInt(246580), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(388546), notesPath), "")))
                                    ' Moving to Parent is the loop's only progress. A chain of
                                    ' marked nodes must end at an unmarked ancestor, because the
                                    ' Exit Do above is the only way out.
                                    pathNode = pathNode.Parent
                                Loop
                                ' Adds the node that stopped the loop, using the same join and
                                ' separator rule, so the unmarked ancestor also appears in the
                                ' caption.
                                notesPath = StringConverter.ToText(StringJoiner2.Join(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(pathNode.Cells, ManifestKeyHolder.GetInt(246584)))))), ConditionalText.Choose(App.StringComparer.CompareString(StringConverter2.AsString(notesPath), "", ManifestKeyHolder.GetInt(246588) <> 0) <> ManifestKeyHolder.GetInt(246592), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(388546), notesPath), "")))
                                ' The caption is set before SendOption and ShowDialog, so it is
                                ' already in place when the modal dialog opens.
                                FormTextSetter.SetText(FormRegistry.NotesControlNewForm, notesPath)
                                Dim notesNewForm As frm_NotesControlNew = FormRegistry.NotesControlNewForm
                                ' The editor's current HTML and the node's cell text reach the
                                ' form through SendOption. ShowDialog is modal, so everything
                                ' below runs only after the form closes.
                                Dim editorHtml As String = SessionState.Clean(EditorHtmlReader.GetHtml(HtmlEditor1))
                                cells = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                                indexArgs = New Object(ManifestKeyHolder.GetInt(246596) - 1) {}
                                indexArgs(ManifestKeyHolder.GetInt(246600)) = ManifestKeyHolder.GetInt(246604)
                                notesNewForm.SendOption(editorHtml, StringConverter.ToText(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing)))
                                Dim newFormResult As DialogResult = DialogRunner.ShowDialog(FormRegistry.NotesControlNewForm)
                                ' When AppSettings.IsConnected is True, AppSettings.Version is
                                ' written into a grid cell, passed to WriteTagRecord and placed in
                                ' the editor. The three branches differ only in the target column
                                ' and the format code, chosen by the current cell's index:
                                ' currency, then number, then date for any other index.
                                If AppSettings.IsConnected Then
                                    If RowIndexer.GetIndex(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(246608) Then
                                        CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(246612)), AppSettings.Version)
                                        WriteTagRecord(tgv_Taxonomy.CurrentNode, AppSettings.Version, TextNumberParser.Lookup(AppSettings.DefaultCurrencyFormat), "")
                                    ElseIf RowIndexer.GetIndex(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(246616) Then
                                        CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(246620)), AppSettings.Version)
                                        WriteTagRecord(tgv_Taxonomy.CurrentNode, AppSettings.Version, TextNumberParser.Lookup(AppSettings.DefaultNumberFormat), "")
                                    Else
                                        CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(246624)), AppSettings.Version)
                                        WriteTagRecord(tgv_Taxonomy.CurrentNode, AppSettings.Version, TextNumberParser.Lookup(AppSettings.DefaultDateFormat), "")
                                    End If
                                    TextSetter2.SetText(HtmlEditor1, AppSettings.Version)
                                End If
                            ElseIf FileChecker.Exists(FilterBuilder.BuildFilter(AppPaths2.GetPath(), ManifestDataHolder.GetString2(155156))) Then
                                ' The second variant repeats the caption walk and SendOption call.
                                ' Its result, however, comes back through the clipboard rather
                                ' than AppSettings.Version.
                                FormRegistry.NotesControlDevForm = New frm_NotesControlDev()
                                FormStartPositionSetter.SetStartPosition(FormRegistry.NotesControlDevForm, CType(ManifestKeyHolder.GetInt(246628), FormStartPosition))
                                TopMostSetter.SetOption(FormRegistry.NotesControlDevForm, ManifestKeyHolder.GetInt(246632) <> 0)
                                Dim devNode As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.CurrentNode
                                Dim devPath As String = ""
                                Do
                                    cells = NodeAccessor.GetCells(devNode)
                                    indexArgs = New Object(ManifestKeyHolder.GetInt(246636) - 1) {}
                                    indexArgs(ManifestKeyHolder.GetInt(246640)) = ManifestKeyHolder.GetInt(246644)
                                    If Not StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(213833))) Then
                                        Exit Do
                                    End If
                                    devPath = StringConverter.ToText(StringJoiner2.Join(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(devNode.Cells, ManifestKeyHolder.GetInt(246648)))))), ConditionalText.Choose(App.StringComparer.CompareString(StringConverter2.AsString(devPath), "", ManifestKeyHolder.GetInt(246652) <> 0) <> ManifestKeyHolder.GetInt(246656), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(388546), devPath), "")))
                                    devNode = devNode.Parent
                                Loop
                                devPath = StringConverter.ToText(StringJoiner2.Join(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(devNode.Cells, ManifestKeyHolder.GetInt(246660)))))), ConditionalText.Choose(App.StringComparer.CompareString(StringConverter2.AsString(devPath), "", ManifestKeyHolder.GetInt(246664) <> 0) <> ManifestKeyHolder.GetInt(246668), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(388546), devPath), "")))
                                FormTextSetter.SetText(FormRegistry.NotesControlDevForm, devPath)
                                Dim notesDevForm As frm_NotesControlDev = FormRegistry.NotesControlDevForm
                                Dim devEditorHtml As String = SessionState.Clean(EditorHtmlReader.GetHtml(HtmlEditor1))
                                cells = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                                indexArgs = New Object(ManifestKeyHolder.GetInt(246672) - 1) {}
                                indexArgs(ManifestKeyHolder.GetInt(246676)) = ManifestKeyHolder.GetInt(246680)
                                notesDevForm.SendOption(devEditorHtml, StringConverter.ToText(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing)))
                                Dim devFormResult As DialogResult = DialogRunner.ShowDialog(FormRegistry.NotesControlDevForm)
                                If AppSettings.IsConnected Then
                                    Dim noteHtml As String = ""
                                    ' The wait length comes from ManifestKeyHolder. Pending window
                                    ' messages are processed before the clipboard is read, so
                                    ' content placed there as the dialog closed can be picked up.
                                    ThreadSleepHelper.Wait(ManifestKeyHolder.GetInt(246684))
                                    PendingEventsProcessor.Process()
                                    ' An empty clipboard ends the handler with Return before the
                                    ' editor, cell or record is changed.
                                    If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ClipboardReader.GetText())), "", ManifestKeyHolder.GetInt(246688) <> 0) <> 0 Then
                                        ' The editor is cleared before Paste so the clipboard
                                        ' content replaces what was shown instead of joining it.
                                        ' ErrorNotifier.Notify is then called with a fixed
                                        ' message.
                                        HtmlEditorClearer.SetHtml(HtmlEditor1, "")
                                        EditorActionRunner.Paste(HtmlEditor1)
                                        ErrorNotifier.Notify(ManifestDataHolder.GetString2(386391))
                                        cells = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                                        indexArgs = New Object(ManifestKeyHolder.GetInt(246692) - 1) {}
                                        indexArgs(ManifestKeyHolder.GetInt(246696)) = ManifestKeyHolder.GetInt(246700)
                                        ' Decides which form of the editor content is stored.
                                        ' HtmlTextReader is used when any of three cell markers
                                        ' matches and devPath's marker test gives the
                                        ' ManifestKeyHolder outcome; HtmlSourceReader is used
                                        ' otherwise. Two of these marker comparisons use the raw
                                        ' ManifestDataHolder text instead of
                                        ' TextNormalizer.NormalizeKey, unlike the other checks in
                                        ' this file.
                                        Dim isTextNote As Boolean = StringMatcher.Contains(TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing))), ManifestDataHolder.GetString2(129496))
                                        cells = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                                        indexArgs = New Object(ManifestKeyHolder.GetInt(246704) - 1) {}
                                        indexArgs(ManifestKeyHolder.GetInt(246708)) = ManifestKeyHolder.GetInt(246712)
                                        isTextNote = isTextNote Or StringMatcher.Contains(TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(213833)))
                                        cells = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                                        indexArgs = New Object(ManifestKeyHolder.GetInt(246716) - 1) {}
                                        indexArgs(ManifestKeyHolder.GetInt(246720)) = ManifestKeyHolder.GetInt(246724)
                                        If (isTextNote Or StringMatcher.Contains(TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing))), ManifestDataHolder.GetString2(213846))) And (If(StringMatcher.Contains(TextNormalizer.Normalize(devPath), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(213865))), 1, 0) = ManifestKeyHolder.GetInt(246728)) Then
                                            noteHtml = StringConverter2.AsString(SessionState.Clean(HtmlTextReader.GetHtml(HtmlEditor1)))
                                        Else
                                            noteHtml = StringConverter2.AsString(SessionState.Clean(HtmlSourceReader.GetSource(HtmlEditor1)))
                                        End If
                                    Else
                                        Return
                                    End If
                                    ' Uses the same column and format choice as the first variant,
                                    ' but the stored value is noteHtml, and the editor text is not
                                    ' replaced afterwards.
                                    If RowIndexer.GetIndex(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(246732) Then
                                        CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(246736)), noteHtml)
                                        WriteTagRecord(tgv_Taxonomy.CurrentNode, noteHtml, TextNumberParser.Lookup(AppSettings.DefaultCurrencyFormat), "")
                                    ElseIf RowIndexer.GetIndex(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(246740) Then
                                        CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(246744)), noteHtml)
                                        WriteTagRecord(tgv_Taxonomy.CurrentNode, noteHtml, TextNumberParser.Lookup(AppSettings.DefaultNumberFormat), "")
                                    Else
                                        CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(246748)), noteHtml)
                                        WriteTagRecord(tgv_Taxonomy.CurrentNode, noteHtml, TextNumberParser.Lookup(AppSettings.DefaultDateFormat), "")
                                    End If
                                End If
                            Else
                                ' The fallback variant uses the same caption walk, SendOption call
                                ' and Version write-back as the first variant.
                                FormRegistry.NotesControlForm = New frm_NotesControl()
                                FormStartPositionSetter.SetStartPosition(FormRegistry.NotesControlForm, CType(ManifestKeyHolder.GetInt(246752), FormStartPosition))
                                TopMostSetter.SetOption(FormRegistry.NotesControlForm, ManifestKeyHolder.GetInt(246756) <> 0)
                                Dim noteNode As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.CurrentNode
                                Dim notePath As String = ""
                                Do
                                    cells = NodeAccessor.GetCells(noteNode)
                                    indexArgs = New Object(ManifestKeyHolder.GetInt(246760) - 1) {}
                                    indexArgs(ManifestKeyHolder.GetInt(246764)) = ManifestKeyHolder.GetInt(246768)
                                    If Not StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(213833))) Then
                                        Exit Do
                                    End If
                                    notePath = StringConverter.ToText(StringJoiner2.Join(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(noteNode.Cells, ManifestKeyHolder.GetInt(246772)))))), ConditionalText.Choose(App.StringComparer.CompareString(StringConverter2.AsString(notePath), "", ManifestKeyHolder.GetInt(246776) <> 0) <> ManifestKeyHolder.GetInt(246780), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(388546), notePath), "")))
                                    noteNode = noteNode.Parent
                                Loop
                                notePath = StringConverter.ToText(StringJoiner2.Join(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(noteNode.Cells, ManifestKeyHolder.GetInt(246784)))))), ConditionalText.Choose(App.StringComparer.CompareString(StringConverter2.AsString(notePath), "", ManifestKeyHolder.GetInt(246788) <> 0) <> ManifestKeyHolder.GetInt(246792), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(388546), notePath), "")))
                                FormTextSetter.SetText(FormRegistry.NotesControlForm, notePath)
                                Dim notesForm As frm_NotesControl = FormRegistry.NotesControlForm
                                Dim noteEditorHtml As String = SessionState.Clean(EditorHtmlReader.GetHtml(HtmlEditor1))
                                cells = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                                indexArgs = New Object(ManifestKeyHolder.GetInt(246796) - 1) {}
                                indexArgs(ManifestKeyHolder.GetInt(246800)) = ManifestKeyHolder.GetInt(246804)
                                notesForm.SendOption(noteEditorHtml, StringConverter.ToText(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing)))
                                Dim noteFormResult As DialogResult = DialogRunner.ShowDialog(FormRegistry.NotesControlForm)
                                If AppSettings.IsConnected Then
                                    If RowIndexer.GetIndex(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(246808) Then
                                        CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(246812)), AppSettings.Version)
                                        WriteTagRecord(tgv_Taxonomy.CurrentNode, AppSettings.Version, TextNumberParser.Lookup(AppSettings.DefaultCurrencyFormat), "")
                                    ElseIf RowIndexer.GetIndex(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(246816) Then
                                        CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(246820)), AppSettings.Version)
                                        WriteTagRecord(tgv_Taxonomy.CurrentNode, AppSettings.Version, TextNumberParser.Lookup(AppSettings.DefaultNumberFormat), "")
                                    Else
                                        CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(246824)), AppSettings.Version)
                                        WriteTagRecord(tgv_Taxonomy.CurrentNode, AppSettings.Version, TextNumberParser.Lookup(AppSettings.DefaultDateFormat), "")
                                    End If
                                    TextSetter2.SetText(HtmlEditor1, AppSettings.Version)
                                End If
                            End If
                        Catch ex As Exception
                            ErrorLogger.LogException(ex)
                            ErrorHandler.Recover()
                        End Try
                    Else
                        ' Reached when the node is not a note type or ConfirmDuplicateTag returns
                        ' False. Only the visibility of the save button and the editor's parent
                        ' and container changes, using ManifestKeyHolder flags, and no record is
                        ' written.
                        VisibilitySetter.SetVisible(btn_SaveData, ManifestKeyHolder.GetInt(246828) <> 0)
                        VisibilitySetter.SetVisible(ControlParentAccessor.GetParent(HtmlEditor1), ManifestKeyHolder.GetInt(246832) <> 0)
                        VisibilitySetter.SetVisible(ContainerAccessor.GetContainer(HtmlEditor1), ManifestKeyHolder.GetInt(246836) <> 0)
                    End If
                End If
            Catch ex As Exception
                ' Unlike the inner handlers, which only log and recover, this one also shows the
                ' exception message after a fixed prefix through SessionState.ShowError. Failures
                ' inside the editor block are caught by the inner Try and never reach here.
                ErrorLogger.LogException(ex)
                SessionState.ShowError(FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(388555), ExceptionFormatter.FormatMessage(ex)))
                ErrorHandler.Recover()
            End Try
        ElseIf ControlKeyChecker.HasControl(e) And CInt(KeyCodeReader.GetKeyCode(e)) = ManifestKeyHolder.GetInt(246840) Then
            ' The null check is needed because ExpandAllNodes calls Expand on the node straight
            ' away.
            If tgv_Taxonomy.CurrentNode IsNot Nothing Then
                ExpandAllNodes(tgv_Taxonomy.CurrentNode)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Expands depth-first, calling Expand on a node before visiting its children. Recursion depth
    ''' equals the depth of the subtree, and the Boolean returned by Expand is not used.
    ''' </summary>
    Private Sub ExpandAllNodes(ByVal node As AdvancedDataGridView.TreeGridNode)
        Dim expanded As Boolean = node.Expand()
        For Each child As AdvancedDataGridView.TreeGridNode In node.Nodes
            ExpandAllNodes(child)
        Next
    End Sub

    ''' <summary>
    ''' Writes one tag record for the node to the remote server, then clears a node cell and the
    ''' editor. tagType is a format code from TextNumberParser.Lookup: the date-format code clears
    ''' one cell and any other code clears another. node is passed ByRef but never reassigned.
    ''' OnSaveClick is called at the end with Nothing for both arguments, so that handler must
    ''' accept a null sender and args.
    ''' </summary>
    Private Sub SaveTagForNode(ByRef node As AdvancedDataGridView.TreeGridNode, ByVal tagType As Double)
        Try
            Dim sqlCmd As OleDbCommand = CommandFactory.Create()
            Dim textCmd As OleDbCommand = sqlCmd
            Dim cells As Object
            Dim indexArgs As Object()
            ' The statement is assembled in a string array whose six filled slots are chosen by
            ' ManifestKeyHolder indexes. Three slots hold fixed text, and three hold values: the
            ' node's cell, the selected cmb_Name item data and the formatted tagType.
            ' ArrayJoiner.JoinValues joins them in slot order.
            Dim strSQLStmt As String() = New String(ManifestKeyHolder.GetInt(246844) - 1) {}
            strSQLStmt(ManifestKeyHolder.GetInt(246848)) = ManifestDataHolder.GetString2(217353)
            cells = NodeAccessor.GetCells(node)
            indexArgs = New Object(ManifestKeyHolder.GetInt(246856) - 1) {}
            indexArgs(ManifestKeyHolder.GetInt(246860)) = ManifestKeyHolder.GetInt(246864)
            strSQLStmt(ManifestKeyHolder.GetInt(246852)) = SessionState.ToText(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing)))
            strSQLStmt(ManifestKeyHolder.GetInt(246868)) = ManifestDataHolder.GetString2(387351)
            ' The value comes from cmb_Name's parallel ItemData1 list at the selected index, not
            ' from the displayed text.
            strSQLStmt(ManifestKeyHolder.GetInt(246872)) = App.KeyConverter.ToKey(IndexedItemReader.GetItem(cmb_Name.ItemData1, ComboSelectedIndexReader.GetSelectedIndex(cmb_Name)))
            strSQLStmt(ManifestKeyHolder.GetInt(246876)) = ManifestDataHolder.GetString2(21329)
            strSQLStmt(ManifestKeyHolder.GetInt(246880)) = DoubleFormatter.Format(tagType)
            CommandTextSetter.SetText(textCmd, ArrayJoiner.JoinValues(strSQLStmt))
            ' The remote connection is initialised on every call. It uses the report subtitle, the
            ' report file name combined with the input file, and the application path.
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, FilterBuilder.BuildFilter(AppSettings.ReportFileName, AppSettings.InputFile), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(246884))
            ' AppSettings.LastMessage is shown unless the combined test passes. That test checks
            ' the value returned by ExecuteNonQueryNew and compares LastMessage with the empty
            ' string, both against ManifestKeyHolder values, so which results count as success
            ' depends on those values.
            If Not BoolConverter2.ToBool(BoolConverter.ToValue(OperatorEqualityComparer.AreEqual(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, CommandTextReader.GetQuery(sqlCmd), AppSettings.LastMessage, Nothing), ManifestKeyHolder.GetInt(246888), ManifestKeyHolder.GetInt(246892) <> 0), App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.LastMessage), "", ManifestKeyHolder.GetInt(246896) <> 0) = ManifestKeyHolder.GetInt(246900))) Then
                Dim result5 As DialogResult = MessageDisplayer.Show(AppSettings.LastMessage)
            End If
            ' The clearing runs after the statement whether or not the test above passed. Only a
            ' thrown exception skips the clearing and the OnSaveClick call.
            If TextNumberParser.Lookup(AppSettings.DefaultDateFormat) = tagType Then
                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(246904)), "")
                HtmlEditorClearer.SetHtml(HtmlEditor1, "")
            Else
                CellWriter.SetValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(246908)), "")
                HtmlEditorClearer.SetHtml(HtmlEditor1, "")
            End If
            ' OnSaveClick runs after the cell and editor were cleared, so it sees the cleared
            ' state.
            OnSaveClick(Nothing, Nothing)
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub

    Private Sub OnTaxonomyMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles tgv_Taxonomy.MouseDown
        ' MouseDown can fire with no current node, and every read below goes through CurrentNode.
        If tgv_Taxonomy.CurrentNode Is Nothing Then
            Return
        End If
        ' A drag starts only when the current node's style color equals DefaultStyle.GetTrue() and
        ' the hit-tested row index reaches the ManifestKeyHolder threshold.
        If ObjectEqualityChecker.AreEqual(StyleColorReader.GetValue(DefaultCellStyleReader.GetDefaultCellStyle(tgv_Taxonomy.CurrentNode)), DefaultStyle.GetTrue()) Then
            Dim dgv As DataGridView.HitTestInfo = GridHitTester.HitTest(tgv_Taxonomy, CellMouseRowReader.GetX(e), CellMouseColumnReader.GetY(e))
            If CurrentRowIndexReader.GetRowIndex(dgv) >= ManifestKeyHolder.GetInt(246912) Then
                Dim rowView As DataRowView = CType(BoundItemReader.GetItem(GridRowGetter.GetRow(tgv_Taxonomy.Rows, CurrentRowIndexReader.GetRowIndex(dgv))), DataRowView)
                ' The hit-tested row only gates the drag; the dragged text comes from the current
                ' node's cell. One substring in that text is replaced, and the same
                ' ManifestDataHolder text is placed on both sides of the result.
                Dim dobjDragdropEffect As DragDropEffects = DragDropStarter.DoDragDrop(tgv_Taxonomy, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(58819), StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellAccessor.GetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(246916)))))), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(59025)), ManifestDataHolder.GetString2(58819)), CType(ManifestKeyHolder.GetInt(246920), DragDropEffects))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the in-memory _dataSet rather than the server. A filter built from fixed text, the
    ''' row's cell value through SessionState.Format and the selected cmb_Name item data is run
    ''' against one named table.
    ''' </summary>
    Private Function HasExistingNote(ByVal Row As AdvancedDataGridView.TreeGridNode) As Boolean
        Dim objDatatable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(19827))
        Dim strSQLStmt As String() = New String(ManifestKeyHolder.GetInt(246924) - 1) {}
        strSQLStmt(ManifestKeyHolder.GetInt(246928)) = ManifestDataHolder.GetString2(13509)
        Dim cells As Object = NodeAccessor.GetCells(Row)
        Dim indexArgs As Object() = New Object(ManifestKeyHolder.GetInt(246936) - 1) {}
        indexArgs(ManifestKeyHolder.GetInt(246940)) = ManifestKeyHolder.GetInt(246944)
        strSQLStmt(ManifestKeyHolder.GetInt(246932)) = SessionState.Format(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(cells, indexArgs, Nothing)))
        strSQLStmt(ManifestKeyHolder.GetInt(246948)) = ManifestDataHolder.GetString2(387351)
        strSQLStmt(ManifestKeyHolder.GetInt(246952)) = App.KeyConverter.ToKey(IndexedItemReader.GetItem(cmb_Name.ItemData1, ComboSelectedIndexReader.GetSelectedIndex(cmb_Name)))
        strSQLStmt(ManifestKeyHolder.GetInt(246956)) = ManifestDataHolder.GetString2(12688)
        ' The number of matching rows is compared with a ManifestKeyHolder threshold. Each branch
        ' returns a ManifestKeyHolder value tested against zero, so the Boolean for each outcome
        ' is set there.
        If RowSelector2.Select(objDatatable, ArrayJoiner.JoinValues(strSQLStmt)).Length > ManifestKeyHolder.GetInt(246960) Then
            HasExistingNote = ManifestKeyHolder.GetInt(246964) <> 0
        Else
            HasExistingNote = ManifestKeyHolder.GetInt(246968) <> 0
        End If
    End Function

    ''' <summary>
    ''' Restyles each child of the node being expanded. A child gets ColorPalette's image when
    ''' HasExistingNote finds a match and the child has children of its own; otherwise it gets
    ''' ColorProvider's image. HasExistingNote runs for every child, because And does not
    ''' short-circuit.
    ''' </summary>
    Private Sub OnTaxonomyNodeExpanding(ByVal sender As Object, ByVal e As AdvancedDataGridView.ExpandingEventArgs) Handles tgv_Taxonomy.NodeExpanding
        For Each child As AdvancedDataGridView.TreeGridNode In e.Node.Nodes
            ' The Try sits inside the loop, so a failure on one child is logged and the remaining
            ' children are still styled.
            Try
                If HasExistingNote(child) And child.HasChildren Then
                    StyleAppearanceSetter.SetImage(DefaultCellStyleReader.GetDefaultCellStyle(child), ColorPalette.GetImage())
                Else
                    StyleAppearanceSetter.SetImage(DefaultCellStyleReader.GetDefaultCellStyle(child), ColorProvider.GetImage())
                End If
            Catch ex As Exception
                ErrorLogger.LogException(ex)
                ErrorHandler.Recover()
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Shows the save button and the editor's parent and container using ManifestKeyHolder flags.
    ''' It then loads the editor with the HTML from one of two cells of the row given by the event's
    ''' row index. The current cell's index only chooses which of the two columns is read.
    ''' </summary>
    Private Sub LoadNoteForCell(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        Try
            VisibilitySetter.SetVisible(btn_SaveData, ManifestKeyHolder.GetInt(246972) <> 0)
            VisibilitySetter.SetVisible(ControlParentAccessor.GetParent(HtmlEditor1), ManifestKeyHolder.GetInt(246976) <> 0)
            VisibilitySetter.SetVisible(ContainerAccessor.GetContainer(HtmlEditor1), ManifestKeyHolder.GetInt(246980) <> 0)
            ' Clearing first means a failed cell read leaves an empty editor rather than the
            ' previous node's note.
            HtmlEditorClearer.SetHtml(HtmlEditor1, "")
            If RowIndexer.GetIndex(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(246984) Then
                HtmlEditorClearer.SetHtml(HtmlEditor1, SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.GetNodeForRow(EventRowIndexReader.GetRowIndex(e)).Cells, ManifestKeyHolder.GetInt(246988))))))
            Else
                HtmlEditorClearer.SetHtml(HtmlEditor1, SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.GetNodeForRow(EventRowIndexReader.GetRowIndex(e)).Cells, ManifestKeyHolder.GetInt(246992))))))
            End If
        Catch ex As Exception
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub

    Private Sub OnFinancialMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles tgv_Financial.MouseDown
        ' The count test guards the Nodes lookup below, which uses the same ManifestKeyHolder
        ' value as an index. For index k the collection must hold more than k nodes, and Count <=
        ' k returns first. OrElse skips the count when there is no current node.
        If tgv_Financial.CurrentNode Is Nothing OrElse tgv_Financial.Nodes.Count <= ManifestKeyHolder.GetInt(247000) Then
            Return
        End If
        ' Dragging from the financial tree continues only when the current node's cell equals,
        ' through RangeEquality, a cell of the top-level node at that index.
        If RangeEquality.Compare(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Financial.CurrentNode.Cells, ManifestKeyHolder.GetInt(246996))), CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Financial.Nodes(ManifestKeyHolder.GetInt(247000)).Cells, ManifestKeyHolder.GetInt(247004))), ManifestKeyHolder.GetInt(247008) <> 0) Then
            ' A node whose style color equals NodeStyleColorProvider's default cannot be dragged:
            ' the user hears a beep and the handler returns.
            If ObjectEqualityChecker.AreEqual(StyleColorReader.GetValue(DefaultCellStyleReader.GetDefaultCellStyle(tgv_Financial.CurrentNode)), NodeStyleColorProvider.CreateDefault()) Then
                AlertBeeper.Run()
                Return
            End If
            Dim dgv As DataGridView.HitTestInfo = GridHitTester.HitTest(tgv_Financial, CellMouseRowReader.GetX(e), CellMouseColumnReader.GetY(e))
            If CurrentRowIndexReader.GetRowIndex(dgv) >= ManifestKeyHolder.GetInt(247012) Then
                Dim rowView As DataRowView = CType(BoundItemReader.GetItem(GridRowGetter.GetRow(tgv_Financial.Rows, CurrentRowIndexReader.GetRowIndex(dgv))), DataRowView)
                ' Builds the dragged text the same way as the taxonomy tree, from a cell of the
                ' current node rather than from the hit-tested row.
                Dim dobjDragdropEffect As DragDropEffects = DragDropStarter.DoDragDrop(tgv_Financial, FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(58819), StringReplacer.Replace(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(tgv_Financial.CurrentNode.Cells, ManifestKeyHolder.GetInt(247016)))))), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(59025)), ManifestDataHolder.GetString2(58819)), CType(ManifestKeyHolder.GetInt(247020), DragDropEffects))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles SplitContainer4's panel and moves Button4 so it follows the edge. Collapsing puts
    ''' the button at a fixed X from ManifestKeyHolder. Expanding puts it at the container's X plus
    ''' the width SplitterLayoutReader reports. In both cases Y is kept and the button text switches
    ''' between two strings.
    ''' </summary>
    Private Sub ToggleSplitter(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        Dim buttonLocation As Point
        If Not PanelCollapsedReader.GetValue(SplitContainer4) Then
            PanelCollapser.SetCollapsed(SplitContainer4, ManifestKeyHolder.GetInt(247024) <> 0)
            Dim collapsedX As Integer = ManifestKeyHolder.GetInt(247028)
            buttonLocation = ControlLocationReader.GetLocation(Button4)
            LocationSetter.SetLocation(Button4, New Point(collapsedX, YCoordinateReader.GetY(buttonLocation)))
            ButtonTextSetter.SetText(Button4, ManifestDataHolder.GetString2(385309))
        Else
            PanelCollapser.SetCollapsed(SplitContainer4, ManifestKeyHolder.GetInt(247032) <> 0)
            buttonLocation = ControlLocationReader.GetLocation(SplitContainer4)
            ' This is the same formula PositionExpandLeftButton uses; if the two differ, the
            ' button jumps the next time the splitter moves. A container at X 10 with a reported
            ' width of 200 puts the button at X 210.
            Dim expandedX As Integer = XCoordinateReader.GetX(buttonLocation) + SplitterLayoutReader.GetWidth(SplitContainer4)
            buttonLocation = ControlLocationReader.GetLocation(Button4)
            LocationSetter.SetLocation(Button4, New Point(expandedX, YCoordinateReader.GetY(buttonLocation)))
            ButtonTextSetter.SetText(Button4, ManifestDataHolder.GetString2(385361))
        End If
    End Sub

    ''' <summary>
    ''' Runs whenever SplitterMoved fires and keeps Button4 beside the splitter with the same X
    ''' formula as ToggleSplitter's expand branch. Only X changes.
    ''' </summary>
    Private Sub PositionExpandLeftButton(ByVal sender As Object, ByVal e As SplitterEventArgs) Handles SplitContainer4.SplitterMoved
        Dim buttonLocation As Point = ControlLocationReader.GetLocation(SplitContainer4)
        Dim buttonX As Integer = XCoordinateReader.GetX(buttonLocation) + SplitterLayoutReader.GetWidth(SplitContainer4)
        buttonLocation = ControlLocationReader.GetLocation(Button4)
        LocationSetter.SetLocation(Button4, New Point(buttonX, YCoordinateReader.GetY(buttonLocation)))
    End Sub
End Class
