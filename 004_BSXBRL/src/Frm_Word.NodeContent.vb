' Saves HTML content against the selected node of the tgv_Taxonomy tree grid and keeps a database
' copy in step with it. HandleCellClick decides whether the clicked node qualifies and whether the
' user must confirm an overwrite, then passes _statusText to SaveNodeContent. SaveNodeContent
' takes the HTML from one of three sources: the passed content, a bookmarked Word selection, or a
' spreadsheet selection. It writes that HTML and a reference into the grid and calls BuildNodeKey,
' which runs two statements and a parameterized statement through _remoteServer and then calls
' RefreshData. ApplyPendingRows replays the rows queued in _rowSource through the same statements,
' and RefreshData reloads the ExportData table those writes change.
Imports System.ComponentModel
Imports System.Data
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports AdvancedDataGridView
Imports CefSharp
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraBars
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraSpreadsheet
Imports SpiceLogic.WinHTMLEditor
Imports WeifenLuo.WinFormsUI.Docking

Partial Public Class Frm_Word
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reacts to a cell click on the current tree node and consumes the pending _statusText, which
    ''' is cleared on every exit path. A save is attempted only when the node passes both the
    ''' four-way type test and IsDuplicateNode.
    ''' </summary>
    Private Sub HandleCellClick(sender As Object, e As DataGridViewCellEventArgs)
        ' Each of the four tests reads one cell of the current node through the late-bound
        ' indexer, using a one-slot argument array that holds the column index. The cell value is
        ' normalized and checked for containment of a fixed normalized key.
        Dim firstCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
        Dim firstArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(368508) - 1) {}
        firstArgs(App.ManifestKeyHolder.GetInt(368512)) = App.ManifestKeyHolder.GetInt(368516)
        Dim matchesFirst As Boolean = App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(firstCells, firstArgs, Nothing))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(132478)))
        Dim secondCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
        Dim secondArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(368520) - 1) {}
        secondArgs(App.ManifestKeyHolder.GetInt(368524)) = App.ManifestKeyHolder.GetInt(368528)
        ' VB's Or does not short-circuit, so all four cells are read and tested even after an
        ' earlier test has already matched.
        Dim matchesSecond As Boolean = matchesFirst Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(secondCells, secondArgs, Nothing))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(129496)))
        Dim thirdCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
        Dim thirdArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(368532) - 1) {}
        thirdArgs(App.ManifestKeyHolder.GetInt(368536)) = App.ManifestKeyHolder.GetInt(368540)
        Dim matchesThird As Boolean = matchesSecond Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(thirdCells, thirdArgs, Nothing))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(386971)))
        Dim fourthCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
        Dim fourthArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(368544) - 1) {}
        fourthArgs(App.ManifestKeyHolder.GetInt(368548)) = App.ManifestKeyHolder.GetInt(368552)
        ' isNoteNode is true when any one of the four keys is found in its cell.
        Dim isNoteNode As Boolean = matchesThird Or App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(fourthCells, fourthArgs, Nothing))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(386992)))
        Dim keyCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
        Dim keyArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(368556) - 1) {}
        keyArgs(App.ManifestKeyHolder.GetInt(368560)) = App.ManifestKeyHolder.GetInt(368564)
        ' And is also non-short-circuiting, so IsDuplicateNode runs even when isNoteNode is false.
        ' The save path is taken only when both results are true.
        If isNoteNode And IsDuplicateNode(App.StringConverter.ToText(App.LateIndexReader.InvokeGet(keyCells, keyArgs, Nothing))) Then
            ' Maps the column the user clicked to the column that will receive the content. Three
            ' specific columns have their own targets, and every other column falls to the Else
            ' target.
            Dim columnIndex As Integer = App.ManifestKeyHolder.GetInt(368568)
            If App.RowIndexer.GetColumnIndex(App.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = App.ManifestKeyHolder.GetInt(368572) Then
                columnIndex = App.ManifestKeyHolder.GetInt(368576)
            ElseIf App.RowIndexer.GetColumnIndex(App.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = App.ManifestKeyHolder.GetInt(368580) Then
                columnIndex = App.ManifestKeyHolder.GetInt(368584)
            ElseIf App.RowIndexer.GetColumnIndex(App.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = App.ManifestKeyHolder.GetInt(368588) Then
                columnIndex = App.ManifestKeyHolder.GetInt(368592)
            Else
                columnIndex = App.ManifestKeyHolder.GetInt(368596)
            End If
            ' A non-empty target cell means content already exists there. The user is then asked
            ' to confirm, with the node's text from another column shown in the message box.
            If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, columnIndex)))), "", App.ManifestKeyHolder.GetInt(368600) <> 0) <> 0 Then
                ' SaveNodeContent runs only when the dialog result cast to Integer equals the
                ' expected button value. Any other answer leaves the cell untouched.
                If CInt(App.MessageBoxPresenter.Show(App.ManifestDataHolder.GetString2(387011), App.StringConverter.ToText(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, App.ManifestKeyHolder.GetInt(368604)))), CType(App.ManifestKeyHolder.GetInt(368608), MessageBoxButtons), CType(App.ManifestKeyHolder.GetInt(368612), MessageBoxIcon))) = App.ManifestKeyHolder.GetInt(368616) Then
                    SaveNodeContent(_statusText)
                End If
            Else
                ' An empty target cell is written without asking.
                SaveNodeContent(_statusText)
            End If
        End If
        ' Resetting here stops a later click from saving stale text from an earlier action.
        _statusText = ""
    End Sub

    ''' <summary>
    ''' Writes HTML into the current node from one of three sources and persists it. A non-empty
    ''' content argument is used first, then the Word editor selection when _autoExpandEnabled is
    ''' set, and otherwise the spreadsheet selection. Each path ends with BuildNodeKey and
    ''' SaveDocumentToDatabase.
    ''' </summary>
    Private Sub SaveNodeContent(Optional content As String = "")
        ' One column is excluded entirely, and clicking it saves nothing.
        If App.RowIndexer.GetColumnIndex(App.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) <> App.ManifestKeyHolder.GetInt(368620) Then
            ' The node and column are captured now because the Word and spreadsheet paths later
            ' restore the grid's current cell from them before choosing which cell to write.
            Dim node As TreeGridNode = tgv_Taxonomy.CurrentNode
            Dim columnIndex As Integer = App.RowIndexer.GetColumnIndex(App.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy))
            ' The node is treated as having children when its default cell style's back colour
            ' equals the colour from BlankColorProvider.
            Dim hasChildren As Boolean = App.ObjectEqualityChecker.Evaluate(App.StyleBackColorReader.GetValue(App.DefaultCellStyleReader.GetDefaultCellStyle(tgv_Taxonomy.CurrentNode)), App.BlankColorProvider.GetValue())
            Dim rowCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
            Dim rowArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(368624) - 1) {}
            rowArgs(App.ManifestKeyHolder.GetInt(368628)) = App.ManifestKeyHolder.GetInt(368632)
            ' The numeric cell value is converted to Double and rounded to Integer before
            ' HasRequiredContent tests it.
            Dim hasContent As Boolean = HasRequiredContent(CInt(App.IntegerConverter.Round(App.DoubleConverter.ToDouble(App.LateIndexReader.InvokeGet(rowCells, rowArgs, Nothing)))))
            Dim typeCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
            Dim typeArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(368636) - 1) {}
            typeArgs(App.ManifestKeyHolder.GetInt(368640)) = App.ManifestKeyHolder.GetInt(368644)
            ' VB precedence binds = before And and And before Or. This reads as Not (hasChildren
            ' Or (hasContent And matchFlag = value)), so a node with that back colour is never
            ' saved.
            If Not (hasChildren Or hasContent And If(App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(typeCells, typeArgs, Nothing))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(386971))), 1, 0) = App.ManifestKeyHolder.GetInt(368648)) Then
                ' A non-empty argument means the caller already has the HTML, so no clipboard
                ' round trip is needed.
                If App.StringComparer.CompareString(App.StringConverter2.AsString(content), "", App.ManifestKeyHolder.GetInt(368652) <> 0) <> 0 Then
                    ' Any exception in this path is caught and ignored. Cells already written
                    ' before the failure keep their new values.
                    Try
                        Dim text As String = ""
                        ' The editor is cleared and EditorActionRunner is applied before loading,
                        ' so the HTML read back comes only from the new content.
                        App.HtmlEditorClearer.SetContent(HtmlEditor1, "")
                        App.EditorActionRunner.Apply(HtmlEditor1)
                        App.EditorHtmlSetter.Load(HtmlEditor1, content)
                        Dim formatCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                        Dim formatArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(368656) - 1) {}
                        formatArgs(App.ManifestKeyHolder.GetInt(368660)) = App.ManifestKeyHolder.GetInt(368664)
                        ' Both outcomes of this check store the cleaned HTML read back from
                        ' HtmlEditor1, not the raw argument. The grid therefore holds the editor's
                        ' normalized form.
                        If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(formatCells, formatArgs, Nothing))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(132478))) Then
                            text = App.StringConverter2.AsString(App.SessionState.Clean(App.HtmlTextReader.GetHtml(HtmlEditor1)))
                        Else
                            text = App.StringConverter2.AsString(App.SessionState.Clean(App.HtmlTextReader.GetHtml(HtmlEditor1)))
                        End If
                        ' The current column selects both the target cell and the note-type
                        ' setting passed on: DefaultCurrencyFormat, Current or Original.
                        If App.RowIndexer.GetColumnIndex(App.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = App.ManifestKeyHolder.GetInt(368668) Then
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, App.ManifestKeyHolder.GetInt(368672)), text)
                            Dim setCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                            Dim setArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(368676) - 1) {}
                            setArgs(App.ManifestKeyHolder.GetInt(368680)) = App.ManifestKeyHolder.GetInt(368684)
                            ' This path has no bookmark or range, so the reference cell is set to
                            ' an empty string and BuildNodeKey also receives "".
                            setArgs(App.ManifestKeyHolder.GetInt(368688)) = ""
                            App.LateIndexSetter.InvokeSet(setCells, setArgs, Nothing, App.ManifestKeyHolder.GetInt(368692) <> 0, App.ManifestKeyHolder.GetInt(368696) <> 0)
                            ' BuildNodeKey must run after the grid cells are set, because it reads
                            ' the node's key cell. SaveDocumentToDatabase then persists the
                            ' updated document.
                            BuildNodeKey(tgv_Taxonomy.CurrentNode, text, App.AppSettings.DefaultCurrencyFormat, "")
                            SaveDocumentToDatabase(Nothing, App.EmptyEventArgsProvider.GetEmpty())
                        ElseIf App.RowIndexer.GetColumnIndex(App.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = App.ManifestKeyHolder.GetInt(368700) Then
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, App.ManifestKeyHolder.GetInt(368704)), text)
                            Dim setCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                            Dim setArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(368708) - 1) {}
                            setArgs(App.ManifestKeyHolder.GetInt(368712)) = App.ManifestKeyHolder.GetInt(368716)
                            setArgs(App.ManifestKeyHolder.GetInt(368720)) = ""
                            App.LateIndexSetter.InvokeSet(setCells, setArgs, Nothing, App.ManifestKeyHolder.GetInt(368724) <> 0, App.ManifestKeyHolder.GetInt(368728) <> 0)
                            BuildNodeKey(tgv_Taxonomy.CurrentNode, text, App.AppSettings.Current, "")
                            SaveDocumentToDatabase(Nothing, App.EmptyEventArgsProvider.GetEmpty())
                        Else
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, App.ManifestKeyHolder.GetInt(368732)), text)
                            Dim setCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                            Dim setArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(368736) - 1) {}
                            setArgs(App.ManifestKeyHolder.GetInt(368740)) = App.ManifestKeyHolder.GetInt(368744)
                            setArgs(App.ManifestKeyHolder.GetInt(368748)) = ""
                            App.LateIndexSetter.InvokeSet(setCells, setArgs, Nothing, App.ManifestKeyHolder.GetInt(368752) <> 0, App.ManifestKeyHolder.GetInt(368756) <> 0)
                            BuildNodeKey(tgv_Taxonomy.CurrentNode, text, App.AppSettings.Original, "")
                            SaveDocumentToDatabase(Nothing, App.EmptyEventArgsProvider.GetEmpty())
                        End If
                    Catch ex As Exception
                    End Try
                ElseIf _autoExpandEnabled Then
                    ' Takes the content from the Word editor selection. Any earlier bookmarks of
                    ' this node are removed first, and a new bookmark is created over the current
                    ' selection of _richDocument.
                    Try
                        RemoveBookmarks(tgv_Taxonomy.CurrentNode)
                        Dim bookmarks As DevExpress.XtraRichEdit.API.Native.BookmarkCollection = App.DocumentAccessor.GetBookmarks(_richDocument)
                        Dim selection As DevExpress.XtraRichEdit.API.Native.DocumentRange = App.DocumentSelectionReader.GetRange(_richDocument)
                        Dim prefix As String = App.ManifestDataHolder.GetString2(75992)
                        Dim nameCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                        Dim nameArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(368760) - 1) {}
                        nameArgs(App.ManifestKeyHolder.GetInt(368764)) = App.ManifestKeyHolder.GetInt(368768)
                        ' The bookmark name joins a fixed prefix with the node's key cell, tying
                        ' each bookmark to one node.
                        Dim bookmark As DevExpress.XtraRichEdit.API.Native.Bookmark = App.BookmarkCreator.Create(bookmarks, selection, App.FilterBuilder.BuildFilter(prefix, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(nameCells, nameArgs, Nothing))))
                        Dim text As String = ""
                        ' The selection is copied, then the thread sleeps and pending window
                        ' messages are processed before the clipboard is read. This ordering gives
                        ' the copy time to reach the clipboard.
                        App.EditorCommandInvoker.CopySelection(WordEditor)
                        App.ThreadSleepHelper.Wait(App.ManifestKeyHolder.GetInt(368772))
                        App.PendingEventsProcessor.Process()
                        ' Empty clipboard text ends the method with Return. The bookmark created
                        ' above stays in place, and no cell is written.
                        If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ClipboardReader.GetText())), "", App.ManifestKeyHolder.GetInt(368776) <> 0) <> 0 Then
                            App.HtmlEditorClearer.SetContent(HtmlEditor1, "")
                            App.EditorActionRunner.Apply(HtmlEditor1)
                            ' After the editor is cleared, ErrorNotifier.Send is called with a
                            ' fixed string, and the HTML is then read back from HtmlEditor1.
                            App.ErrorNotifier.Send(App.ManifestDataHolder.GetString2(386391))
                            Dim formatCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                            Dim formatArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(368780) - 1) {}
                            formatArgs(App.ManifestKeyHolder.GetInt(368784)) = App.ManifestKeyHolder.GetInt(368788)
                            If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(formatCells, formatArgs, Nothing))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(132478))) Then
                                text = App.StringConverter2.AsString(App.SessionState.Clean(App.HtmlTextReader.GetHtml(HtmlEditor1)))
                            Else
                                text = App.StringConverter2.AsString(App.SessionState.Clean(App.HtmlTextReader.GetHtml(HtmlEditor1)))
                            End If
                        Else
                            Return
                        End If
                        ' The current cell is reset to the captured node and column, so the column
                        ' test below targets the cell the user originally chose.
                        App.GridCurrentCellSetter.SetCurrentCell(tgv_Taxonomy, App.CellCollectionAccessor.GetCell(node.Cells, columnIndex))
                        If App.RowIndexer.GetColumnIndex(App.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = App.ManifestKeyHolder.GetInt(368792) Then
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, App.ManifestKeyHolder.GetInt(368796)), text)
                            Dim setCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                            Dim setArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(368800) - 1) {}
                            setArgs(App.ManifestKeyHolder.GetInt(368804)) = App.ManifestKeyHolder.GetInt(368808)
                            ' The reference joins the _currentRowIndex text, a fixed separator
                            ' string and the bookmark name. The same joined value is both stored
                            ' in the node and passed to BuildNodeKey.
                            setArgs(App.ManifestKeyHolder.GetInt(368812)) = App.FilterBuilder3.BuildFilter(App.IndexFormatter.ToText(_currentRowIndex), App.ManifestDataHolder.GetString2(59025), App.BookmarkNameReader.GetName(bookmark))
                            App.LateIndexSetter.InvokeSet(setCells, setArgs, Nothing, App.ManifestKeyHolder.GetInt(368816) <> 0, App.ManifestKeyHolder.GetInt(368820) <> 0)
                            BuildNodeKey(tgv_Taxonomy.CurrentNode, text, App.AppSettings.DefaultCurrencyFormat, App.FilterBuilder3.BuildFilter(App.IndexFormatter.ToText(_currentRowIndex), App.ManifestDataHolder.GetString2(59025), App.BookmarkNameReader.GetName(bookmark)))
                            SaveDocumentToDatabase(Nothing, App.EmptyEventArgsProvider.GetEmpty())
                        ElseIf App.RowIndexer.GetColumnIndex(App.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = App.ManifestKeyHolder.GetInt(368824) Then
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, App.ManifestKeyHolder.GetInt(368828)), text)
                            Dim setCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                            Dim setArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(368832) - 1) {}
                            setArgs(App.ManifestKeyHolder.GetInt(368836)) = App.ManifestKeyHolder.GetInt(368840)
                            setArgs(App.ManifestKeyHolder.GetInt(368844)) = App.FilterBuilder3.BuildFilter(App.IndexFormatter.ToText(_currentRowIndex), App.ManifestDataHolder.GetString2(59025), App.BookmarkNameReader.GetName(bookmark))
                            App.LateIndexSetter.InvokeSet(setCells, setArgs, Nothing, App.ManifestKeyHolder.GetInt(368848) <> 0, App.ManifestKeyHolder.GetInt(368852) <> 0)
                            BuildNodeKey(tgv_Taxonomy.CurrentNode, text, App.AppSettings.Current, App.FilterBuilder3.BuildFilter(App.IndexFormatter.ToText(_currentRowIndex), App.ManifestDataHolder.GetString2(59025), App.BookmarkNameReader.GetName(bookmark)))
                            SaveDocumentToDatabase(Nothing, App.EmptyEventArgsProvider.GetEmpty())
                        Else
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, App.ManifestKeyHolder.GetInt(368856)), text)
                            Dim setCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                            Dim setArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(368860) - 1) {}
                            setArgs(App.ManifestKeyHolder.GetInt(368864)) = App.ManifestKeyHolder.GetInt(368868)
                            setArgs(App.ManifestKeyHolder.GetInt(368872)) = App.FilterBuilder3.BuildFilter(App.IndexFormatter.ToText(_currentRowIndex), App.ManifestDataHolder.GetString2(59025), App.BookmarkNameReader.GetName(bookmark))
                            App.LateIndexSetter.InvokeSet(setCells, setArgs, Nothing, App.ManifestKeyHolder.GetInt(368876) <> 0, App.ManifestKeyHolder.GetInt(368880) <> 0)
                            BuildNodeKey(tgv_Taxonomy.CurrentNode, text, App.AppSettings.Original, App.FilterBuilder3.BuildFilter(App.IndexFormatter.ToText(_currentRowIndex), App.ManifestDataHolder.GetString2(59025), App.BookmarkNameReader.GetName(bookmark)))
                            SaveDocumentToDatabase(Nothing, App.EmptyEventArgsProvider.GetEmpty())
                        End If
                    Catch ex As Exception
                    End Try
                Else
                    ' Spreadsheet path: the content comes from the SpreadsheetEditor selection and
                    ' follows the same copy, wait and clipboard-check sequence as the Word path.
                    Dim addressParts As String() = New String(App.ManifestKeyHolder.GetInt(368884) - 1) {}
                    addressParts(App.ManifestKeyHolder.GetInt(368888)) = App.IndexFormatter.ToText(_currentRowIndex)
                    addressParts(App.ManifestKeyHolder.GetInt(368892)) = App.ManifestDataHolder.GetString2(59025)
                    addressParts(App.ManifestKeyHolder.GetInt(368896)) = App.IndexFormatter.ToText(App.SheetColumnCount.GetCount(App.SheetAccessor.GetWorksheet(ExcelSpreadsheet)))
                    addressParts(App.ManifestKeyHolder.GetInt(368900)) = App.ManifestDataHolder.GetString2(285665)
                    Dim rangeKey, text As String
                    addressParts(App.ManifestKeyHolder.GetInt(368904)) = App.RangeAddressReader.GetAddress(App.SpreadsheetSelectionReader.GetSelection(ExcelSpreadsheet), System.Reflection.Missing.Value, System.Reflection.Missing.Value, CType(App.ManifestKeyHolder.GetInt(368908), OWC11.XlReferenceStyle), System.Reflection.Missing.Value, System.Reflection.Missing.Value)
                    Dim excelAddress As String = App.ArrayJoiner.JoinValues(addressParts)
                    ' rangeKey joins the _currentRowIndex text, the separator, the selected
                    ' sheet's index plus a fixed offset, a second fixed string and the selected
                    ' range's reference.
                    Dim rangeParts As String() = New String(App.ManifestKeyHolder.GetInt(368912) - 1) {}
                    rangeParts(App.ManifestKeyHolder.GetInt(368916)) = App.IndexFormatter.ToText(_currentRowIndex)
                    rangeParts(App.ManifestKeyHolder.GetInt(368920)) = App.ManifestDataHolder.GetString2(59025)
                    rangeParts(App.ManifestKeyHolder.GetInt(368924)) = App.IndexFormatter.ToText(App.SheetIndexReader.GetIndex(App.SpreadsheetPartReader.GetSelection(SpreadsheetEditor)) + App.ManifestKeyHolder.GetInt(368928))
                    rangeParts(App.ManifestKeyHolder.GetInt(368932)) = App.ManifestDataHolder.GetString2(285665)
                    rangeParts(App.ManifestKeyHolder.GetInt(368936)) = App.RangeReferenceFormatter.GetAddress(App.SpreadsheetCursorReader.GetSelection(SpreadsheetEditor))
                    rangeKey = App.ArrayJoiner.JoinValues(rangeParts)
                    text = ""
                    ' An empty clipboard skips every write here, and the method simply falls
                    ' through to its end.
                    App.SelectionCopier.Copy(App.ViewSelectionReader.GetSelection(SpreadsheetEditor))
                    App.ThreadSleepHelper.Wait(App.ManifestKeyHolder.GetInt(368940))
                    App.PendingEventsProcessor.Process()
                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ClipboardReader.GetText())), "", App.ManifestKeyHolder.GetInt(368944) <> 0) <> 0 Then
                        App.HtmlEditorClearer.SetContent(HtmlEditor1, "")
                        App.EditorActionRunner.Apply(HtmlEditor1)
                        App.ErrorNotifier.Send(App.ManifestDataHolder.GetString2(386391))
                        Dim formatCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                        Dim formatArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(368948) - 1) {}
                        formatArgs(App.ManifestKeyHolder.GetInt(368952)) = App.ManifestKeyHolder.GetInt(368956)
                        If App.StringMatcher.Contains(App.TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(formatCells, formatArgs, Nothing))), App.TextNormalizer.NormalizeKey(App.ManifestDataHolder.GetString2(132478))) Then
                            text = App.StringConverter2.AsString(App.SessionState.Clean(App.HtmlTextReader.GetHtml(HtmlEditor1)))
                        Else
                            text = App.StringConverter2.AsString(App.SessionState.Clean(App.HtmlTextReader.GetHtml(HtmlEditor1)))
                        End If
                        ' The current cell is restored to the captured cell before the column
                        ' decides the target, as in the Word path.
                        App.GridCurrentCellSetter.SetCurrentCell(tgv_Taxonomy, App.CellCollectionAccessor.GetCell(node.Cells, columnIndex))
                        If App.RowIndexer.GetColumnIndex(App.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = App.ManifestKeyHolder.GetInt(368960) Then
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, App.ManifestKeyHolder.GetInt(368964)), text)
                            Dim setCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                            Dim setArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(368968) - 1) {}
                            setArgs(App.ManifestKeyHolder.GetInt(368972)) = App.ManifestKeyHolder.GetInt(368976)
                            ' rangeKey becomes the node's stored reference, so the content can be
                            ' traced back to its sheet and range.
                            setArgs(App.ManifestKeyHolder.GetInt(368980)) = rangeKey
                            App.LateIndexSetter.InvokeSet(setCells, setArgs, Nothing, App.ManifestKeyHolder.GetInt(368984) <> 0, App.ManifestKeyHolder.GetInt(368988) <> 0)
                            BuildNodeKey(tgv_Taxonomy.CurrentNode, text, App.AppSettings.DefaultCurrencyFormat, rangeKey)
                            SaveDocumentToDatabase(Nothing, App.EmptyEventArgsProvider.GetEmpty())
                        ElseIf App.RowIndexer.GetColumnIndex(App.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = App.ManifestKeyHolder.GetInt(368992) Then
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, App.ManifestKeyHolder.GetInt(368996)), text)
                            Dim setCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                            Dim setArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(369000) - 1) {}
                            setArgs(App.ManifestKeyHolder.GetInt(369004)) = App.ManifestKeyHolder.GetInt(369008)
                            setArgs(App.ManifestKeyHolder.GetInt(369012)) = rangeKey
                            App.LateIndexSetter.InvokeSet(setCells, setArgs, Nothing, App.ManifestKeyHolder.GetInt(369016) <> 0, App.ManifestKeyHolder.GetInt(369020) <> 0)
                            BuildNodeKey(tgv_Taxonomy.CurrentNode, text, App.AppSettings.Current, rangeKey)
                            SaveDocumentToDatabase(Nothing, App.EmptyEventArgsProvider.GetEmpty())
                        Else
                            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, App.ManifestKeyHolder.GetInt(369024)), text)
                            Dim setCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                            Dim setArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(369028) - 1) {}
                            setArgs(App.ManifestKeyHolder.GetInt(369032)) = App.ManifestKeyHolder.GetInt(369036)
                            setArgs(App.ManifestKeyHolder.GetInt(369040)) = rangeKey
                            App.LateIndexSetter.InvokeSet(setCells, setArgs, Nothing, App.ManifestKeyHolder.GetInt(369044) <> 0, App.ManifestKeyHolder.GetInt(369048) <> 0)
                            BuildNodeKey(tgv_Taxonomy.CurrentNode, text, App.AppSettings.Original, rangeKey)
                            SaveDocumentToDatabase(Nothing, App.EmptyEventArgsProvider.GetEmpty())
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the key of node's ancestor that sits directly below the node whose cell matches the
    ''' same column of the grid's indexed top node. Example: for root R with a chain R &gt; A &gt; B
    ''' &gt; node, the loop moves to B and then to A, stops because A's parent matches R, and
    ''' returns A's key.
    ''' </summary>
    Private Function GetOwnerKey(node As TreeGridNode) As String
        Dim key As String
        Dim current As TreeGridNode = node
        Try
            ' The walk climbs one parent at a time. A node directly under the matching node
            ' returns its own key.
            Do Until App.ConditionalEqualityChecker.AreEqual(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(current.Parent.Cells, App.ManifestKeyHolder.GetInt(369052))), App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(369056)).Cells, App.ManifestKeyHolder.GetInt(369060))), App.ManifestKeyHolder.GetInt(369064) <> 0)
                current = current.Parent
            Loop
            Dim ownerCells As Object = App.NodeAccessor.GetCells(current)
            Dim ownerArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(369068) - 1) {}
            ownerArgs(App.ManifestKeyHolder.GetInt(369072)) = App.ManifestKeyHolder.GetInt(369076)
            key = App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(ownerCells, ownerArgs, Nothing))
        Catch ex As Exception
            ' Reaching a missing parent, or any other failure in the walk, yields an empty key
            ' instead of an exception.
            key = ""
        End Try
        Return key
    End Function

    ''' <summary>
    ''' Persists one node's content for a given note type through _remoteServer. Two statements
    ''' built from the node key and type run first, then a parameterized statement carries the
    ''' reference, key, content and type. The data table is then reloaded and RemoveMatchingEntry is
    ''' called.
    ''' </summary>
    Private Sub BuildNodeKey(node As TreeGridNode, content As String, noteType As String, reference As String)
        Try
            Dim nodeName As String = App.StringConverter.ToText(App.CellValueReader.GetCellValue(App.CellCollectionAccessor.GetCell(node.Cells, App.ManifestKeyHolder.GetInt(369080))))
            Dim parentCells As Object = App.NodeAccessor.GetCells(node.Parent)
            Dim parentArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(369084) - 1) {}
            parentArgs(App.ManifestKeyHolder.GetInt(369088)) = App.ManifestKeyHolder.GetInt(369092)
            Dim parentKey As String = App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(parentCells, parentArgs, Nothing))
            Dim ownerKey As String = GetOwnerKey(node)
            ' One OleDbCommand is reused for all three statements. Only its text changes between
            ' the first two, and parameters are added just before the third.
            Dim command As OleDbCommand = App.CommandFactory.Create()
            Dim firstSql As String = App.ManifestDataHolder.GetString2(387256)
            Dim firstCells As Object = App.NodeAccessor.GetCells(node)
            Dim firstArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(369096) - 1) {}
            firstArgs(App.ManifestKeyHolder.GetInt(369100)) = App.ManifestKeyHolder.GetInt(369104)
            ' The key and type are placed into the SQL text itself, not bound as parameters.
            ' The key's apostrophes are doubled by ToText so it stays one quoted value.
            App.CommandTextSetter.SetText(command, App.FilterBuilder2.Build(firstSql, App.SessionState.ToText(App.LateIndexReader.InvokeGet(firstCells, firstArgs, Nothing)), App.ManifestDataHolder.GetString2(37681), noteType))
            ' The connection is initialised before every ExecuteNonQueryNew call. Each execute
            ' depends on the call just before it.
            _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.FilterBuilder.BuildFilter(App.AppSettings.ReportFileName, App.AppSettings.InputFile), App.AppPaths2.GetPath(), App.ManifestKeyHolder.GetInt(369108))
            ' The execute result and LastMessage are combined into one test. LastMessage is shown
            ' to the user when that test fails, and processing continues anyway.
            If Not App.BoolConverter2.ToBoolean(App.BoolConverter.Combine(App.OperatorEqualityComparer.Compare(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, App.CommandTextReader.GetCommandText(command), App.AppSettings.LastMessage, Nothing), App.ManifestKeyHolder.GetInt(369112), App.ManifestKeyHolder.GetInt(369116) <> 0), App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(369120) <> 0) = App.ManifestKeyHolder.GetInt(369124))) Then
                App.MessageDisplayer.Show(App.AppSettings.LastMessage)
            End If
            ' The second statement is built the same way as the first but from a different SQL
            ' text, using the same key and note type.
            Dim secondSql As String = App.ManifestDataHolder.GetString2(387384)
            Dim secondCells As Object = App.NodeAccessor.GetCells(node)
            Dim secondArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(369128) - 1) {}
            secondArgs(App.ManifestKeyHolder.GetInt(369132)) = App.ManifestKeyHolder.GetInt(369136)
            App.CommandTextSetter.SetText(command, App.FilterBuilder2.Build(secondSql, App.SessionState.ToText(App.LateIndexReader.InvokeGet(secondCells, secondArgs, Nothing)), App.ManifestDataHolder.GetString2(37681), noteType))
            _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.FilterBuilder.BuildFilter(App.AppSettings.ReportFileName, App.AppSettings.InputFile), App.AppPaths2.GetPath(), App.ManifestKeyHolder.GetInt(369140))
            If Not App.BoolConverter2.ToBoolean(App.BoolConverter.Combine(App.OperatorEqualityComparer.Compare(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, App.CommandTextReader.GetCommandText(command), App.AppSettings.LastMessage, Nothing), App.ManifestKeyHolder.GetInt(369144), App.ManifestKeyHolder.GetInt(369148) <> 0), App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(369152) <> 0) = App.ManifestKeyHolder.GetInt(369156))) Then
                App.MessageDisplayer.Show(App.AppSettings.LastMessage)
            End If
            ' OLE DB parameters bind by position, not name. They must be added in this order
            ' (reference, key, content, type) to match the placeholders in this SQL text.
            App.CommandTextSetter.SetText(command, App.ManifestDataHolder.GetString2(469248))
            App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(command), App.ManifestDataHolder.GetString2(329971), reference)
            Dim parameters As OleDbParameterCollection = App.CommandAccessor.GetParameters(command)
            Dim keyName As String = App.ManifestDataHolder.GetString2(37901)
            Dim keyCells As Object = App.NodeAccessor.GetCells(node)
            Dim keyArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(369160) - 1) {}
            keyArgs(App.ManifestKeyHolder.GetInt(369164)) = App.ManifestKeyHolder.GetInt(369168)
            App.ParameterValueAdder.AddWithValue(parameters, keyName, App.LateIndexReader.InvokeGet(keyCells, keyArgs, Nothing))
            App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(command), App.ManifestDataHolder.GetString2(37926), content)
            ' The note type is added with an explicit OleDbType and set to noteType after
            ' NumberConverter.Format converts it. The other three parameters take their types from
            ' their values.
            App.ParameterSetter.SetValue(App.ParameterAdder.Add(App.CommandAccessor.GetParameters(command), App.ManifestDataHolder.GetString2(37937), CType(App.ManifestKeyHolder.GetInt(369172), OleDbType)), App.NumberConverter.Format(noteType))
            _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.FilterBuilder.BuildFilter(App.AppSettings.ReportFileName, App.AppSettings.InputFile), App.AppPaths2.GetPath(), App.ManifestKeyHolder.GetInt(369176))
            ' The serialized command is sent with this execute so the parameters reach the server.
            ' LastMessage is shown when the result is not greater than the expected count.
            If Not App.ResultChecker.IsGreater(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, App.CommandTextReader.GetCommandText(command), App.AppSettings.LastMessage, App.SessionState.SerializeCommand(command)), App.ManifestKeyHolder.GetInt(369180), App.ManifestKeyHolder.GetInt(369184) <> 0) Then
                App.MessageDisplayer.Show(App.AppSettings.LastMessage)
            End If
            ' RefreshData reloads the table before RemoveMatchingEntry runs, with noteType
            ' converted to an integer code.
            RefreshData()
            RemoveMatchingEntry(nodeName, App.CodeConverter.ToInt(noteType), content)
        Catch ex As Exception
            ' Any failure is reported through ShowError instead of being raised to the caller.
            App.SessionState.ShowError(App.ExceptionFormatter.FormatMessage(ex))
        End Try
        ' SaveFlag is set after the Try block, so it changes whether or not the statements
        ' succeeded.
        App.AppSettings.SaveFlag = App.ManifestKeyHolder.GetInt(369188) <> 0
    End Sub

    ''' <summary>
    ''' Replays every row queued in _rowSource against the server and then empties the queue. It
    ''' shows a message when the queue holds no rows.
    ''' </summary>
    Private Sub ApplyPendingRows()
        Dim command As OleDbCommand
        Try
            ' The rows are replayed only when the row count is above a fixed threshold. A count
            ' that is neither above it nor zero matches neither branch and shows nothing.
            If App.RowCounter.Count(App.RowCollectionProvider.GetRows(_rowSource)) > App.ManifestKeyHolder.GetInt(369192) Then
                ' The command and its three named parameters are created once, with placeholder
                ' values, and then reused for every row.
                command = App.CommandFactory.Create()
                App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(command), App.ManifestDataHolder.GetString2(37901), "")
                App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(command), App.ManifestDataHolder.GetString2(37926), "")
                App.ParameterValueAdder.AddWithValue(App.CommandAccessor.GetParameters(command), App.ManifestDataHolder.GetString2(37937), App.ManifestKeyHolder.GetInt(369196))
                ' The connection is initialised once for the whole batch, not once per row.
                _remoteServer.InitialiseConn(App.AppSettings.ReportSubtitle, App.FilterBuilder.BuildFilter(App.AppSettings.ReportFileName, App.AppSettings.InputFile), App.AppPaths2.GetPath(), App.ManifestKeyHolder.GetInt(369200))
                Dim row As DataRow
                Dim noteType As Integer
                Dim content As String
                Dim keyParts As String()
                For Each row In App.RowCollectionProvider.GetRows(_rowSource)
                    ' The per-row first statement uses the same SQL text as BuildNodeKey's first
                    ' statement. The row key and the formatted type value are placed in the text.
                    App.CommandTextSetter.SetText(command, App.FilterBuilder2.Build(App.ManifestDataHolder.GetString2(387256), App.SessionState.ToText(App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(135666)))), App.ManifestDataHolder.GetString2(37681), App.DoubleFormatter.Format(App.DoubleConverter.ToDouble(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(45848))))))
                    ' This statement is sent without serialized parameters, so the parameter
                    ' values set next go only with the second statement.
                    Dim deleted As Integer = App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, App.CommandTextReader.GetCommandText(command), App.AppSettings.LastMessage, Nothing))
                    ' The key, content and type parameters are overwritten from the current row
                    ' before the second statement runs.
                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetItem(App.CommandAccessor.GetParameters(command), App.ManifestDataHolder.GetString2(37901)), App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(135666))))
                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetItem(App.CommandAccessor.GetParameters(command), App.ManifestDataHolder.GetString2(37926)), App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(19943))))
                    App.ParameterSetter.SetValue(App.CommandParameterReader.GetItem(App.CommandAccessor.GetParameters(command), App.ManifestDataHolder.GetString2(37937)), App.DoubleConverter.ToDouble(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(45848))))
                    App.CommandTextSetter.SetText(command, App.ManifestDataHolder.GetString2(469474))
                    ' Or evaluates both sides: a result above the threshold, or a LastMessage that
                    ' compares as required, marks the row as applied.
                    If App.IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(App.AppSettings.ReportSubtitle, App.CommandTextReader.GetCommandText(command), App.AppSettings.LastMessage, App.SessionState.SerializeCommand(command))) > App.ManifestKeyHolder.GetInt(369204) Or App.StringComparer.CompareString(App.StringConverter2.AsString(App.AppSettings.LastMessage), "", App.ManifestKeyHolder.GetInt(369208) <> 0) = App.ManifestKeyHolder.GetInt(369212) Then
                        noteType = CInt(App.IntegerConverter.Round(App.DoubleConverter.ToDouble(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(45848)))))
                        content = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(19943)))
                        Dim rowKey As String = App.KeyConverter.ToKey(App.RowFieldReader.GetColumnValue(row, App.ManifestDataHolder.GetString2(135666)))
                        Dim separators As String() = New String(App.ManifestKeyHolder.GetInt(369216) - 1) {}
                        separators(App.ManifestKeyHolder.GetInt(369220)) = App.ManifestDataHolder.GetString2(12799)
                        ' The row key is split on a fixed separator, and one indexed part is
                        ' passed to RemoveMatchingEntry as the node name.
                        keyParts = App.StringSplitter.Split(rowKey, separators, CType(App.ManifestKeyHolder.GetInt(369224), StringSplitOptions))
                        RemoveMatchingEntry(keyParts(App.ManifestKeyHolder.GetInt(369228)), noteType, content)
                    End If
                Next
                ' After the loop a confirmation is shown, GroupBox2 is hidden and the queue is
                ' emptied, so the same rows are not replayed twice.
                App.MessageService.Show(App.ManifestDataHolder.GetString2(367435), App.ManifestDataHolder.GetString2(99458))
                App.ControlRepaintHelper.Hide(GroupBox2)
                App.DataTableClearer.Clear(App.RowCollectionProvider.GetRows(_rowSource))
                RefreshData()
            ElseIf App.RowCounter.Count(App.RowCollectionProvider.GetRows(_rowSource)) = 0 Then
                App.MessageBoxPresenter.Show(App.ManifestDataHolder.GetString2(469646), App.ManifestDataHolder.GetString2(99458), CType(App.ManifestKeyHolder.GetInt(369232), MessageBoxButtons), CType(App.ManifestKeyHolder.GetInt(369236), MessageBoxIcon))
                App.ControlRepaintHelper.Hide(GroupBox2)
            End If
        Catch ex As Exception
            ' On any exception the queue is still emptied. Rows not yet applied are discarded, and
            ' the error text is shown.
            App.DataTableClearer.Clear(App.RowCollectionProvider.GetRows(_rowSource))
            App.SessionState.ShowError(App.FilterBuilder.BuildFilter(App.ManifestDataHolder.GetString2(469703), App.ExceptionFormatter.FormatMessage(ex)))
        End Try
    End Sub

    ''' <summary>
    ''' Reloads one named table into App.AppSettings.ExportData from the server. The optional
    ''' connection argument is not used.
    ''' </summary>
    Public Sub RefreshData(Optional ByRef con As OleDbConnection = Nothing)
        Dim table As DataTable = App.DataTableFactory.CreateTable()
        ' GetDataTable fills the new table from a fixed query under a fixed table name, and any
        ' server message goes to LastMessage.
        _remoteServer.GetDataTable(App.AppSettings.ReportSubtitle, App.ManifestDataHolder.GetString2(218339), App.AppSettings.LastMessage, table, App.ManifestDataHolder.GetString2(19827))
        ' The old table of that name is removed before the new one is added, which keeps
        ' ExportData from holding two tables under one name. ExportData is then passed to
        ' TableCleaner.Accept.
        App.DataTableRemover.Remove(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(19827))
        App.TableAdder.Add(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), table)
        App.TableCleaner.Accept(App.AppSettings.ExportData)
    End Sub

End Class
