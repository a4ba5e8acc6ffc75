Imports System.Math
Imports System.Drawing.Image
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraRichEdit.Commands
Imports DevExpress.XtraRichEdit.API.Layout
Imports System.Windows.Forms
Imports System.Data.OleDb
Partial Public Class Frm_CstmTaggingWord
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fetches the document data and the "Tagging" table from _remoteServer and merges them into
    ''' _dataSet. Errors are shown to the user and not rethrown, so the caller carries on with
    ''' whatever _dataSet held when the failure happened.
    ''' </summary>
    Private Sub LoadWordData()
        ' Every step of the load sits in this one Try, so a throw skips all the steps after it.
        ' For example, if the tagging fetch throws, _dataSet keeps the document data assigned in
        ' the branch below but never gets the tagging table, and the "CompId" removal is skipped
        ' as well.
        Try
            ' Set before connecting, so if InitialiseConn or a fetch below throws, _dataSet holds
            ' this value rather than data from an earlier load.
            _dataSet = AppHelpers.DataSetFactory.CreateDataSet()
            ' The connection has to be set up before any of the fetches, which all pass
            ' AppSettings.Connection and AppSettings.ConnectionStatus. The second argument joins
            ' ConnectionString and SourcePath through FilterBuilder.BuildFilter. LookupValueById
            ' repeats this call with the same arguments except the last EnumLookup value.
            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.SourcePath), AppHelpers.AppPaths2.StartupPath(), AppHelpers.EnumLookup.GetInt(245948))
            ' XBRL.Type picks one of two server calls. One returns a DataSet directly; the other
            ' returns a compressed payload that has to go through DecompressDataSet. Their results
            ' are not interchangeable.
            If CInt(XBRL.Type) = AppHelpers.EnumLookup.GetInt(245952) Then
                ' The returned DataSet is assigned as it is, with no decompression step, and it
                ' replaces the set that DataSetFactory made above.
                _dataSet = _remoteServer.GetWordDataSetXBRL(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionStatus)
            Else
                ' The compressed payload from GetWordDataXBRL goes straight into DecompressDataSet
                ' along with an EnumLookup value. If either call throws, _dataSet keeps the
                ' factory set and nothing after this line runs.
                _dataSet = WebControlCS.DataSetCodec.DecompressDataSet(_remoteServer.GetWordDataXBRL(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionStatus), AppHelpers.EnumLookup.GetInt(245956))
            End If

            ' The tagging table always arrives compressed, whatever XBRL.Type is.
            Dim dtTagging As DataTable = WebControlCS.DataSetCodec.DecompressDataTable(_remoteServer.GetDataTableNew(AppHelpers.AppSettings.Connection, "Tagging", AppHelpers.AppSettings.ConnectionStatus), AppHelpers.EnumLookup.GetInt(245960))
            ' The same "CompId" string is given to SetTableName here and to HasTable and Remove
            ' below. So an entry already stored under that string in _dataSet is taken out before
            ' dtTagging joins the set.
            AppHelpers.DataTableNameSetter.SetTableName(dtTagging, "CompId")
            ' This check looks at the table already in _dataSet, not at dtTagging. When that table
            ' has no CompId column, both the column removal and the cleaning are skipped, and dtTagging is
            ' still added below.
            If AppHelpers.TableExistenceChecker.HasTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), "CompId") Then
                ' Remove is reached only after HasTable has reported the entry, so it is never
                ' asked to delete a "CompId" entry that is not there.
                AppHelpers.DataTableRemover.Remove(AppHelpers.DataSetAccessor.GetTables(_dataSet), "CompId")
                ' Clean gets the whole _dataSet after the removal and before AddTable. At this
                ' point dtTagging is not yet part of the set, so its rows lie outside whatever
                ' Clean changes.
                AppHelpers.TableCleaner.Clean(_dataSet)
            End If
            ' This runs whichever way the HasTable check went. Every load that gets this far
            ' therefore ends with dtTagging inside _dataSet, added last, after any cleaning.
            AppHelpers.TableAdder.AddTable(AppHelpers.DataSetAccessor.GetTables(_dataSet), dtTagging)
        Catch ex As Exception
            ' The text shown is built from the exception by ExceptionFormatter, whereas
            ' RemoveNodeBookmarks shows a fixed ManifestDataHolder string. Because the exception
            ' stops here, OnFormLoad goes on to ProcessTagging as though the load had finished.
            Dim d2 As DialogResult = AppHelpers.MessageDisplayer.ShowMessage(AppHelpers.ExceptionFormatter.FormatMessage(ex))
        End Try

    End Sub

    ''' <summary>
    ''' Any exception from Dispose is swallowed, so it never stops the form from closing.
    ''' </summary>
    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Dispose is called from inside the FormClosing handler, before the close has
            ' completed. Its Boolean argument is True exactly when the EnumLookup value is
            ' non-zero.
            Me.Dispose(AppHelpers.EnumLookup.GetInt(245964) <> 0)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs the form's setup in a fixed order: load the data, process tagging, load the taxonomy
    ''' nodes, then choose a combo entry and focus the grid. The last two steps act on whatever the
    ''' three loading steps left in cmb_Name and tgv_Taxonomy.
    ''' </summary>
    Private Sub OnFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load

        ' A throw from ProcessTagging or LoadTaxonomyNodes skips every step after it. For example,
        ' if ProcessTagging throws, then LoadTaxonomyNodes, the combo selection and the focus call
        ' never run, and only the message below is shown.
        Try
            ' LoadWordData runs first so _dataSet is filled before the steps that follow. It
            ' handles its own errors, so those steps still run after a failed load.
            LoadWordData()
            ' ProcessTagging takes no arguments, so whatever it uses from the load has to reach it
            ' through form state such as _dataSet, which LoadWordData has just replaced.
            ProcessTagging()
            LoadTaxonomyNodes()
            ' Any failure in this handler is shown to the user, and the form still opens, possibly
            ' with only part of its data loaded.
            If AppHelpers.ItemCountReader.GetCount(AppHelpers.ComboItemsProvider.GetItems(cmb_Name)) > AppHelpers.EnumLookup.GetInt(245968) Then
                ' The index selected is a fixed EnumLookup value, not one taken from the data.
                ' When the item count does not pass the guard, SetSelectedIndex is not called and
                ' cmb_Name keeps whatever selection it already had.
                AppHelpers.ComboIndexSelector.SetSelectedIndex(cmb_Name, AppHelpers.EnumLookup.GetInt(245972))
            End If
            ' Focus moves to tgv_Taxonomy after the combo selection, so anything the selection
            ' change sets off has already run by the time the grid takes focus.
            Dim HideComboValue As Boolean = AppHelpers.ControlFocuser.Focus(tgv_Taxonomy)
        Catch ex As Exception
            ' A failed LoadWordData shows its own message and lets this handler continue. A later
            ' failure here then shows a second, separate message during the same form load.
            Dim d2 As DialogResult = AppHelpers.MessageDisplayer.ShowMessage(AppHelpers.ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Deletes from _document every bookmark whose key matches a cell of Bnode. Nothing happens
    ''' unless _hasPendingEdit is True.
    ''' </summary>
    Private Sub RemoveNodeBookmarks(ByVal Bnode As AdvancedDataGridView.TreeGridNode)
        ' When _hasPendingEdit is False, the method returns without reading the bookmark
        ' collection or Bnode's cells, so nothing in _document changes.
        If _hasPendingEdit Then
            Try
                ' Matches are collected first and removed in a second loop. A VB For evaluates its
                ' bound once at the start, so deleting inside the loop would leave the bound
                ' pointing past the shrunken collection. It would also shift the index of every
                ' bookmark after the deleted one.
                Dim arrBookRange As ArrayList = AppHelpers.ListFactory.CreateStyle()
                Dim x As Integer

                ' Bookmarks are visited by position, from one EnumLookup value up to the bookmark
                ' count minus another, stepping by a third. GetBookmarks(_document) is called
                ' again each time it is needed instead of being kept in a local, so each access
                ' reads the document's current collection.
                For x = AppHelpers.EnumLookup.GetInt(245980) To AppHelpers.ParagraphCounter.Count(AppHelpers.DocumentAccessor.GetBookmarks(_document)) - AppHelpers.EnumLookup.GetInt(245976) Step AppHelpers.EnumLookup.GetInt(246004)
                    ' Only bookmarks whose name gives a non-zero comparison against this string go
                    ' on to have a key built; the rest are skipped.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.BookmarkNameReader.GetName(AppHelpers.BookmarkItemReader.GetItem(AppHelpers.DocumentAccessor.GetBookmarks(_document), x)), AppHelpers.ManifestDataHolder.GetString2(386376), AppHelpers.EnumLookup.GetInt(245984) <> 0) <> 0 Then
                        ' The bookmark name is read a second time here and passed through
                        ' SessionState.Clean, StringConverter2.AsString and
                        ' TextNormalizer.Normalize before the join. The cell value in the
                        ' comparison below goes through Clean, TextConverter.Normalize and
                        ' TextNormalizer.Normalize, so both sides end with the same Normalize
                        ' step.
                        Dim Searchstring As String
                        ' The key joins _documentId, the same separator string that
                        ' ExtractAfterSeparator looks for, and the cleaned bookmark name. A node's
                        ' cell therefore has to carry the same document id and separator to match.
                        Searchstring = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.IndexFormatter.ToText(_documentId), AppHelpers.ManifestDataHolder.GetString2(59025), AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.BookmarkNameReader.GetName(AppHelpers.BookmarkItemReader.GetItem(AppHelpers.DocumentAccessor.GetBookmarks(_document), x))))))
                        ' Bnode does not change inside the loop, so every bookmark is compared
                        ' against the same cell of the same node. objParent is typed Object, so
                        ' indexing it below is resolved at run time, and a cells object that
                        ' cannot take that index throws into the Catch.
                        Dim objParent As Object = AppHelpers.NodeAccessor.GetCells(Bnode)
                        ' Here a comparison result of 0 counts as a match.
                        If AppHelpers.StringComparer.CompareString(Searchstring, AppHelpers.TextNormalizer.Normalize(AppHelpers.TextConverter.Normalize(AppHelpers.SessionState.Clean(objParent(AppHelpers.EnumLookup.GetInt(245996))))), AppHelpers.EnumLookup.GetInt(246000) <> 0) = 0 Then
                            ' The Bookmark object itself is stored, not the index x. The removal
                            ' loop below therefore does not depend on positions that shift as
                            ' bookmarks are deleted.
                            AppHelpers.ListIndexer.Add(arrBookRange, AppHelpers.BookmarkItemReader.GetItem(AppHelpers.DocumentAccessor.GetBookmarks(_document), x))
                        End If
                    End If
                Next
                ' A failure partway through this loop leaves the bookmarks removed so far deleted
                ' while the rest stay in place, and the user sees a message.
                For Each objr As Object In arrBookRange
                    ' Each stored entry is cast back from Object to the DevExpress Bookmark type
                    ' before RemoveBookmark, which receives the collection fetched again from
                    ' _document.
                    AppHelpers.BookmarkDeleter.RemoveBookmark(AppHelpers.DocumentAccessor.GetBookmarks(_document), CType(objr, DevExpress.XtraRichEdit.API.Native.Bookmark))
                Next
            Catch ex As Exception
                ' The user sees a fixed ManifestDataHolder string, and the exception's own text is
                ' not part of the message.
                Dim d2 As DialogResult = AppHelpers.MessageDisplayer.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(388195))
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns "" when elementval lacks the separator string. That separator is the one that joins
    ''' the document id and the name in RemoveNodeBookmarks keys.
    ''' </summary>
    Private Function ExtractAfterSeparator(ByVal elementval As String) As String
        Dim CompName As String
        ' The Contains check guards the IndexOf call, so the extraction runs only when a separator
        ' position exists. Any input without the separator goes to the empty-string branch.
        If AppHelpers.StringMatcher.Contains(elementval, AppHelpers.ManifestDataHolder.GetString2(59025)) Then
            ' The third argument is the position where the separator first occurs. For a key
            ' shaped like those RemoveNodeBookmarks builds (id, then separator, then name), that
            ' position equals the length of the id text, for example 3 for a three-character id,
            ' as long as the id itself does not contain the separator.
            CompName = AppHelpers.SubstringExtractor.Substring(elementval, AppHelpers.EnumLookup.GetInt(246008), AppHelpers.IndexFinder.IndexOf(elementval, AppHelpers.ManifestDataHolder.GetString2(59025)))
        Else
            CompName = ""
        End If
        Return CompName
    End Function

    ''' <summary>
    ''' Reads Account_Value from Tagging_Mst for the given Year_Id, calling InitialiseConn again on
    ''' every lookup. Returns "" if anything throws, because AccName starts empty and the Catch
    ''' leaves it so.
    ''' </summary>
    Private Function LookupValueById(ByVal YearId As Integer) As String
        Dim AccName As String = ""
        ' InitialiseConn and the query both sit inside this Try, so a connection failure also ends
        ' in the empty result.
        Try
            Dim Cmd As OleDbCommand = AppHelpers.CommandFactory.CreateCommand()
            ' Only the Year_Id filter varies. YearId is an Integer turned into text by
            ' IndexFormatter.ToText and appended to the fixed select text, so the command asks for
            ' the Account_Value of that one year.
            AppHelpers.CommandTextSetter.SetCommandText(Cmd, AppHelpers.FilterBuilder.BuildFilter("select Account_Value from Tagging_Mst where Year_Id=", AppHelpers.IndexFormatter.ToText(YearId)))
            ' This sets the connection up again on every lookup, with the same settings as
            ' LoadWordData but a different final EnumLookup value, and it has to come before
            ' executeScalarNew.
            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.SourcePath), AppHelpers.AppPaths2.StartupPath(), AppHelpers.EnumLookup.GetInt(246012))

            ' The command text is read back out of Cmd and sent to the server as a string. It goes
            ' along with the shared Connection and ConnectionStatus, and Nothing is passed as the
            ' fourth argument.
            Dim oExec As Object = _remoteServer.executeScalarNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetCommandText(Cmd), AppHelpers.AppSettings.ConnectionStatus, Nothing)
            ' A Nothing result does not become "". The value from BoolTextConverter.ToText is
            ' returned instead.
            If Not oExec Is Nothing Then
                ' A non-Nothing result goes through KeyConverter.ToKey, the same converter that
                ' most branches of OnTaxonomyCellMouseDown apply to data-type cells.
                AccName = AppHelpers.KeyConverter.ToKey(oExec)
            Else
                ' The fallback is the text form of a Boolean, built by comparing an EnumLookup
                ' value with zero and passing the result to BoolTextConverter.ToText.
                AccName = AppHelpers.BoolTextConverter.ToText(AppHelpers.EnumLookup.GetInt(246016) <> 0)
            End If
        Catch ex As Exception
        End Try
        Return AccName
    End Function

    ''' <summary>
    ''' Shows the clicked node's text in HtmlEditor1.
    ''' </summary>
    Private Sub OnTaxonomyCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        ' Every failure in this handler is swallowed with no message, so a failed step just leaves
        ' the controls as they were at that point.
        Try
            ' The save button, HtmlEditor1's parent and its container each get a visibility from
            ' an EnumLookup value compared with zero. These calls run before the text is read, so
            ' they take effect even when the read throws.
            AppHelpers.VisibilitySetter.SetVisible(btn_SaveData, AppHelpers.EnumLookup.GetInt(246020) <> 0)
            AppHelpers.VisibilitySetter.SetVisible(AppHelpers.ControlParentAccessor.GetParent(HtmlEditor1), AppHelpers.EnumLookup.GetInt(246024) <> 0)
            AppHelpers.VisibilitySetter.SetVisible(AppHelpers.ContainerAccessor.GetContainer(HtmlEditor1), AppHelpers.EnumLookup.GetInt(246028) <> 0)
            ' Cleared before the read. If the read below throws, the exception is swallowed and
            ' the editor stays empty instead of showing the previous node's text.
            AppHelpers.HtmlEditorClearer.SetHtml(HtmlEditor1, "")
            ' This row-index check decides which of two cells of the node supplies the text.
            If AppHelpers.RowIndexer.GetColumnIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(246032) Then
                ' The node comes from the event's row index through GetNodeForRow, while the
                ' column test above reads tgv_Taxonomy's current cell. The cleaned value is handed
                ' to the editor as HTML.
                AppHelpers.HtmlEditorClearer.SetHtml(HtmlEditor1, AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.GetNodeForRow(AppHelpers.EventRowIndexReader.GetRowIndex(e)).Cells, AppHelpers.EnumLookup.GetInt(246036)))))
            Else
                ' This is the same read as the branch above, differing only in the EnumLookup
                ' index of the cell that supplies the text.
                AppHelpers.HtmlEditorClearer.SetHtml(HtmlEditor1, AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.GetNodeForRow(AppHelpers.EventRowIndexReader.GetRowIndex(e)).Cells, AppHelpers.EnumLookup.GetInt(246040)))))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the input dialog that fits the current node's data type. Afterwards it writes the
    ''' entered value back into the node and into HtmlEditor1, then reruns the selection handler.
    ''' </summary>
    Private Sub OnTaxonomyCellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles tgv_Taxonomy.CellMouseDown
        ' One Try covers the whole dispatch. A throw from a cell read, a dialog or a write-back
        ' skips the rest of that branch, including OnTreeSelectionChanged, and goes straight to
        ' Finally with no message.
        Try
            ' e may be Nothing when this is called directly. In that case the last recorded
            ' position is kept.
            If Not e Is Nothing Then
                ' _clickedRow and _clickedColumn are fields, so the recorded position outlives
                ' this call. The reads and writes below go through CurrentNode and the current
                ' cell, not through these fields.
                _clickedRow = AppHelpers.CellMouseRowReader.GetRowIndex(e)
                _clickedColumn = AppHelpers.CellMouseColumnReader.GetColumnIndex(e)
            End If

            ' The editor's visibility is set before any branch is chosen, so it applies even when
            ' the data type matches no branch.
            AppHelpers.EditorVisibilitySetter.SetVisible(Me.HtmlEditor1, AppHelpers.EnumLookup.GetInt(246044) <> 0)

            ' Value_frmCtrl is preloaded from the node before any dialog opens. A dialog that
            ' leaves it untouched therefore writes the node's own value back.
            If AppHelpers.RowIndexer.GetColumnIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(246048) Then
                ' The current cell's column decides which of two node cells preloads
                ' Value_frmCtrl. After its dialog, each branch repeats a column test with its own
                ' EnumLookup values to choose the cell it writes to.
                Value_frmCtrl = AppHelpers.StringConverter.ToText(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246052))))
            Else
                Value_frmCtrl = AppHelpers.StringConverter.ToText(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246056))))
            End If
            ' Each branch tests with Contains, and the first branch that matches wins. A data type
            ' whose text contains an earlier branch's key is caught by that earlier branch, so
            ' keep this in mind when reordering or adding keys.
            If AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.TextConverter.Normalize(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246060))))))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey("DecNumber"))) Then
                ' New instances are created on every click. The Finally below clears both registry
                ' slots, so FormRegistry never holds a dialog left from an earlier click.
                AppHelpers.FormRegistry.ShowControlForm = New frm_ShowCtlr
                ' Each branch fills both registry slots and sets Frm_Opacity.FormType before
                ' ShowDialog, so all three are in place by the time OpacityForm is opened.
                AppHelpers.FormRegistry.OpacityForm = New Frm_Opacity
                ' ShowControlForm is configured and positioned here, but only OpacityForm is run
                ' as the dialog. Both are reached through FormRegistry, and "Word" names this
                ' caller here and in Frm_Opacity.FormType.
                AppHelpers.FormRegistry.ShowControlForm.SetCtrl("DecNumber", "Word", Nothing)
                AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(246064), FormStartPosition))
                ' FormType is Shared and set on the class, not on the instance just created. It
                ' stays "Word" for any later Frm_Opacity until other code changes it.
                Frm_Opacity.FormType = "Word"
                ' The write-back below does not look at dlgResult. The cell receives whatever
                ' Value_frmCtrl holds when the dialog returns.
                Dim dlgResult As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                ' The column test runs again after the dialog has closed, so it reads the current
                ' cell as it is at that moment. Its cell indexes are looked up separately from the
                ' ones used for the preload.
                If AppHelpers.RowIndexer.GetColumnIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(246068) Then
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246072)), Value_frmCtrl)
                Else
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246076)), Value_frmCtrl)
                End If
                ' The editor is set from Value_frmCtrl directly, not by reading the cell back.
                ' EditorHtmlSetter is used here, while the click handler uses HtmlEditorClearer.
                AppHelpers.EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                ' Passing Nothing for both sender and e reruns the selection handler directly
                ' after the cell has changed.
                OnTreeSelectionChanged(Nothing, Nothing)

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246080)))))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(130348)))) Then
                ' This branch's test converts the cell with KeyConverter.ToKey, whereas the
                ' DecNumber test uses TextConverter.Normalize. So the same cell text can reach
                ' Contains in a different form depending on which branch is testing it.
                AppHelpers.FormRegistry.ShowControlForm = New frm_ShowCtlr
                ' The test for this branch matches a ManifestDataHolder key, while SetCtrl below
                ' receives the literal "TextBlock" together with the archive table.
                AppHelpers.FormRegistry.OpacityForm = New Frm_Opacity
                ' This is the only branch that hands the dialog a table, the "AccordianTextBox"
                ' table from the current ArchiveData set. Every other branch passes Nothing.
                AppHelpers.FormRegistry.ShowControlForm.SetCtrl("TextBlock", "Word", AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ArchiveData), "AccordianTextBox"))
                AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(246084), FormStartPosition))
                Frm_Opacity.FormType = "Word"
                Dim dlgResult As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                If AppHelpers.RowIndexer.GetColumnIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(246088) Then
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246092)), Value_frmCtrl)
                Else
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246096)), Value_frmCtrl)
                End If
                AppHelpers.EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                OnTreeSelectionChanged(Nothing, Nothing)

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246100)))))), "Date") Then
                ' The "Date" key in this branch's test is passed as it is, without NormalizeKey or
                ' AsString, and the same literal is the control type given to SetCtrl below.
                AppHelpers.FormRegistry.ShowControlForm = New frm_ShowCtlr
                AppHelpers.FormRegistry.OpacityForm = New Frm_Opacity
                AppHelpers.FormRegistry.ShowControlForm.SetCtrl("Date", "Word", Nothing)
                AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(246104), FormStartPosition))
                Frm_Opacity.FormType = "Word"
                Dim dlgResult As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                If AppHelpers.RowIndexer.GetColumnIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(246108) Then
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246112)), Value_frmCtrl)
                Else
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246116)), Value_frmCtrl)
                End If
                AppHelpers.EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                OnTreeSelectionChanged(Nothing, Nothing)

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246120))))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132548)))) Then
                AppHelpers.FormRegistry.ShowControlForm = New frm_ShowCtlr
                AppHelpers.FormRegistry.OpacityForm = New Frm_Opacity
                ' The dialog key is the same ManifestDataHolder string that the test matched,
                ' which keeps test and dialog paired. The test ran it through NormalizeKey, but
                ' SetCtrl receives it raw.
                AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132548), "Word", Nothing)
                AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(246124), FormStartPosition))
                Frm_Opacity.FormType = "Word"
                Dim dlgResult As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                If AppHelpers.RowIndexer.GetColumnIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(246128) Then
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246132)), Value_frmCtrl)
                Else
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246136)), Value_frmCtrl)
                End If
                AppHelpers.EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                OnTreeSelectionChanged(Nothing, Nothing)

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246140))))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey("String"))) Then
                AppHelpers.FormRegistry.ShowControlForm = New frm_ShowCtlr
                AppHelpers.FormRegistry.OpacityForm = New Frm_Opacity
                ' Here SetCtrl gets the key as returned by NormalizeKey, not the raw "String"
                ' literal. The DecNumber, Date and MultiItem branches, by contrast, pass their
                ' literals unchanged.
                AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.TextNormalizer.NormalizeKey("String"), "Word", Nothing)
                AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(246144), FormStartPosition))
                Frm_Opacity.FormType = "Word"
                Dim dlgResult As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                If AppHelpers.RowIndexer.GetColumnIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(246148) Then
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246152)), Value_frmCtrl)
                Else
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246156)), Value_frmCtrl)
                End If
                AppHelpers.EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                OnTreeSelectionChanged(Nothing, Nothing)

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246160))))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey("TextItem"))) AndAlso Not AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246200))))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey("TextItemS"))) Then
                ' A data type whose text contains the TextItemS key skips this branch because of
                ' the AndAlso exclusion, which reads the same EnumLookup cell index as the
                ' TextItemS test below. Such a value moves on to the MultiItem test and, if that
                ' fails too, to the TextItemS branch.
                AppHelpers.FormRegistry.ShowControlForm = New frm_ShowCtlr
                AppHelpers.FormRegistry.OpacityForm = New Frm_Opacity
                AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.TextNormalizer.NormalizeKey("TextItem"), "Word", Nothing)
                AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(246164), FormStartPosition))
                Frm_Opacity.FormType = "Word"
                Dim dlgResult As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                If AppHelpers.RowIndexer.GetColumnIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(246168) Then
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246172)), Value_frmCtrl)
                Else
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246176)), Value_frmCtrl)
                End If
                AppHelpers.EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                OnTreeSelectionChanged(Nothing, Nothing)

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246180))))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey("MultiItem"))) Then
                AppHelpers.FormRegistry.ShowControlForm = New frm_ShowCtlr
                AppHelpers.FormRegistry.OpacityForm = New Frm_Opacity
                ' The test for this branch compares against the normalized "MultiItem" key, but
                ' the dialog is told the plain literal.
                AppHelpers.FormRegistry.ShowControlForm.SetCtrl("MultiItem", "Word", Nothing)
                AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(246184), FormStartPosition))
                Frm_Opacity.FormType = "Word"
                Dim dlgResult As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                If AppHelpers.RowIndexer.GetColumnIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(246188) Then
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246192)), Value_frmCtrl)
                Else
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246196)), Value_frmCtrl)
                End If
                AppHelpers.EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                OnTreeSelectionChanged(Nothing, Nothing)

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246200))))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey("TextItemS"))) Then
                AppHelpers.FormRegistry.ShowControlForm = New frm_ShowCtlr
                AppHelpers.FormRegistry.OpacityForm = New Frm_Opacity
                ' Only values that every earlier test let through arrive here. The exclusion in
                ' the TextItem branch is what sends TextItemS values to this dialog rather than to
                ' the TextItem one.
                AppHelpers.FormRegistry.ShowControlForm.SetCtrl("TextItemS", "Word", Nothing)
                AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(246204), FormStartPosition))
                Frm_Opacity.FormType = "Word"
                Dim dlgResult As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                If AppHelpers.RowIndexer.GetColumnIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(246208) Then
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246212)), Value_frmCtrl)
                Else
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246216)), Value_frmCtrl)
                End If
                AppHelpers.EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                OnTreeSelectionChanged(Nothing, Nothing)

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246220))))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132653)))) Then
                AppHelpers.FormRegistry.ShowControlForm = New frm_ShowCtlr
                AppHelpers.FormRegistry.OpacityForm = New Frm_Opacity
                AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132653), "Word", Nothing)
                AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(246224), FormStartPosition))
                Frm_Opacity.FormType = "Word"
                Dim dlgResult As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                If AppHelpers.RowIndexer.GetColumnIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(246228) Then
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246232)), Value_frmCtrl)
                Else
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246236)), Value_frmCtrl)
                End If
                AppHelpers.EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                OnTreeSelectionChanged(Nothing, Nothing)

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246240))))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132682)))) Then
                AppHelpers.FormRegistry.ShowControlForm = New frm_ShowCtlr
                AppHelpers.FormRegistry.OpacityForm = New Frm_Opacity
                AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132682), "Word", Nothing)
                AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(246244), FormStartPosition))
                Frm_Opacity.FormType = "Word"
                Dim dlgResult As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                ' Unlike the other branches, this one has no row-index check and always writes to
                ' one fixed cell.
                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246248)), Value_frmCtrl)
                AppHelpers.EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                OnTreeSelectionChanged(Nothing, Nothing)

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246252))))), AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132701)))) Then
                ' As in the two branches above, the ManifestDataHolder key is normalized for the
                ' test and passed raw to SetCtrl.
                AppHelpers.FormRegistry.ShowControlForm = New frm_ShowCtlr
                AppHelpers.FormRegistry.OpacityForm = New Frm_Opacity
                AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132701), "Word", Nothing)
                AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(246256), FormStartPosition))
                Frm_Opacity.FormType = "Word"
                Dim dlgResult As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                If AppHelpers.RowIndexer.GetColumnIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(246260) Then
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246264)), Value_frmCtrl)
                Else
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246268)), Value_frmCtrl)
                End If
                AppHelpers.EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                OnTreeSelectionChanged(Nothing, Nothing)

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246272)))))), AppHelpers.ManifestDataHolder.GetString2(132732)) Then
                ' This branch and the four after it compare the converted cell text against the
                ' raw ManifestDataHolder string, without NormalizeKey. Each passes that same raw
                ' string to SetCtrl.
                AppHelpers.FormRegistry.ShowControlForm = New frm_ShowCtlr
                AppHelpers.FormRegistry.OpacityForm = New Frm_Opacity
                AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132732), "Word", Nothing)
                AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(246276), FormStartPosition))
                Frm_Opacity.FormType = "Word"
                Dim dlgResult As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                If AppHelpers.RowIndexer.GetColumnIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(246280) Then
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246284)), Value_frmCtrl)
                Else
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246288)), Value_frmCtrl)
                End If
                AppHelpers.EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                OnTreeSelectionChanged(Nothing, Nothing)

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246292)))))), AppHelpers.ManifestDataHolder.GetString2(132763)) Then
                AppHelpers.FormRegistry.ShowControlForm = New frm_ShowCtlr
                AppHelpers.FormRegistry.OpacityForm = New Frm_Opacity
                AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132763), "Word", Nothing)
                AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(246296), FormStartPosition))
                Frm_Opacity.FormType = "Word"
                Dim dlgResult As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                If AppHelpers.RowIndexer.GetColumnIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(246300) Then
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246304)), Value_frmCtrl)
                Else
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246308)), Value_frmCtrl)
                End If
                AppHelpers.EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                OnTreeSelectionChanged(Nothing, Nothing)

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246312)))))), AppHelpers.ManifestDataHolder.GetString2(132972)) Then
                AppHelpers.FormRegistry.ShowControlForm = New frm_ShowCtlr
                AppHelpers.FormRegistry.OpacityForm = New Frm_Opacity
                AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(132972), "Word", Nothing)
                AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(246316), FormStartPosition))
                Frm_Opacity.FormType = "Word"
                Dim dlgResult As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                If AppHelpers.RowIndexer.GetColumnIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(246320) Then
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246324)), Value_frmCtrl)
                Else
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246328)), Value_frmCtrl)
                End If
                AppHelpers.EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                OnTreeSelectionChanged(Nothing, Nothing)

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246332)))))), AppHelpers.ManifestDataHolder.GetString2(133861)) Then
                AppHelpers.FormRegistry.ShowControlForm = New frm_ShowCtlr
                AppHelpers.FormRegistry.OpacityForm = New Frm_Opacity
                AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(133861), "Word", Nothing)
                AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(246336), FormStartPosition))
                Frm_Opacity.FormType = "Word"
                Dim dlgResult As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                If AppHelpers.RowIndexer.GetColumnIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(246340) Then
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246344)), Value_frmCtrl)
                Else
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246348)), Value_frmCtrl)
                End If
                AppHelpers.EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                OnTreeSelectionChanged(Nothing, Nothing)

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246352)))))), AppHelpers.ManifestDataHolder.GetString2(133904)) Then
                AppHelpers.FormRegistry.ShowControlForm = New frm_ShowCtlr
                AppHelpers.FormRegistry.OpacityForm = New Frm_Opacity
                AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.ManifestDataHolder.GetString2(133904), "Word", Nothing)
                AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(246356), FormStartPosition))
                Frm_Opacity.FormType = "Word"
                Dim dlgResult As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                If AppHelpers.RowIndexer.GetColumnIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(246360) Then
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246364)), Value_frmCtrl)
                Else
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246368)), Value_frmCtrl)
                End If
                AppHelpers.EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                OnTreeSelectionChanged(Nothing, Nothing)

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246372)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(134209))) Then
                AppHelpers.FormRegistry.ShowControlForm = New frm_ShowCtlr
                AppHelpers.FormRegistry.OpacityForm = New Frm_Opacity
                ' This branch applies NormalizeKey both in its test and in the SetCtrl argument,
                ' so the dialog receives the normalized form of the key.
                AppHelpers.FormRegistry.ShowControlForm.SetCtrl(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(134209)), "Word", Nothing)
                AppHelpers.FormPositioner.SetStartPosition(AppHelpers.FormRegistry.ShowControlForm, CType(AppHelpers.EnumLookup.GetInt(246376), FormStartPosition))
                Frm_Opacity.FormType = "Word"
                Dim dlgResult As DialogResult = AppHelpers.DialogRunner.ShowDialog(AppHelpers.FormRegistry.OpacityForm)
                If AppHelpers.RowIndexer.GetColumnIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(246380) Then
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246384)), Value_frmCtrl)
                Else
                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246388)), Value_frmCtrl)
                End If
                AppHelpers.EditorHtmlSetter.SetHtml(HtmlEditor1, Value_frmCtrl)
                OnTreeSelectionChanged(Nothing, Nothing)

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(246392)))))), AppHelpers.ManifestDataHolder.GetString2(129509)) Then
            End If

        Catch ex As Exception
        Finally
            ' Runs after every click, including when a branch threw, so both registry slots are
            ' Nothing between clicks.
            AppHelpers.FormRegistry.OpacityForm = Nothing
            AppHelpers.FormRegistry.ShowControlForm = Nothing
        End Try
    End Sub

End Class
