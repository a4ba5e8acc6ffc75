' Drives the taxonomy and financial tree grids, the split-panel toggle buttons, the rich-text and
' HTML editors and the spreadsheet for this form. A grid click loads a node's stored HTML into
' HtmlEditor1. SaveTaxonomyNode and RefreshNodeEditor write editor content back into node cells
' and hand it to BuildNodeKey. SaveTaxonomyNode goes on to SaveDocumentToDatabase, which saves
' _richDocument to _currentFilePath, copies it, and sends it through _remoteServer keyed by
' _currentRowIndex. Bookmark keys have the form "<_currentRowIndex><separator><bookmark name>",
' and SaveBookmarksToDocument uses that same key to find and remove bookmarks that have no
' matching note rows.
Imports System.Drawing.Printing
Imports SpiceLogic.WinHTMLEditor
Imports System
Imports System.ComponentModel
Imports System.IO
Imports System.Data.OleDb
Imports System.Xml.Schema
Imports System.Runtime.InteropServices
Imports DevExpress
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API
Imports DevExpress.XtraRichEdit.API.Native

Partial Public Class Frm_Word
    Inherits System.Windows.Forms.Form

#Region "User Defined Variables"
#End Region

#Region "SplitPanel & TreeView Design"

    ''' <summary>
    ''' Starts a drag from the taxonomy grid, but only for nodes whose default cell style colour
    ''' equals AppHelpers.DefaultStyle.GetTrue(), so the node's colouring decides whether it can be
    ''' dragged. The payload text comes from a cell of tgv_Taxonomy.CurrentNode, not from the
    ''' hit-tested row.
    ''' </summary>
    Private Sub StartNodeDrag(e As Object, f As MouseEventArgs)

        If AppHelpers.ObjectEqualityChecker.IsEqual(AppHelpers.StyleColorReader.GetValue(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(tgv_Taxonomy.CurrentNode)), AppHelpers.DefaultStyle.GetTrue()) Then
            Dim hti As DataGridView.HitTestInfo
            hti = AppHelpers.GridHitTester.HitTest(tgv_Taxonomy, AppHelpers.CellMouseRowReader.Read(f), AppHelpers.CellMouseColumnReader.Read(f))
            ' A hit-test row index below the looked-up threshold ends the method before any row
            ' lookup, so a press outside the data rows starts no drag.
            If AppHelpers.CurrentRowIndexReader.GetRowIndex(hti) < AppHelpers.EnumLookup.GetInt(378244) Then Exit Sub

            Dim toadd As DataRowView
            toadd = CType(AppHelpers.BoundItemReader.GetDataBoundItem(AppHelpers.GridRowGetter.GetRow(tgv_Taxonomy.Rows, AppHelpers.CurrentRowIndexReader.GetRowIndex(hti))), DataRowView)
            Dim DROP As DragDropEffects
            ' The payload is the cleaned cell text with one substring replaced by another, wrapped
            ' on both sides by the same fixed string. The drop effect is a looked-up integer cast
            ' to DragDropEffects.
            DROP = AppHelpers.DragDropStarter.DoDragDrop(tgv_Taxonomy, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(58819), AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellAccessor.GetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(378248))))), AppHelpers.ManifestDataHolder.GetString2(4552), AppHelpers.ManifestDataHolder.GetString2(59025)), AppHelpers.ManifestDataHolder.GetString2(58819)), CType(AppHelpers.EnumLookup.GetInt(378252), DragDropEffects))
        End If

    End Sub

    ''' <summary>
    ''' Returns one of two looked-up integers converted to Boolean (nonzero is True), depending on
    ''' whether the named notes table in AppSettings.ExportData holds more rows than a threshold.
    ''' Rows are matched by a filter of prefix + the node cell's display text + suffix.
    ''' </summary>
    Private Function NodeHasData(node As AdvancedDataGridView.TreeGridNode) As Boolean
        Dim noteTable As System.Data.DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827))
        Dim filterPrefix As String = AppHelpers.ManifestDataHolder.GetString2(13509)
        Dim nodeCells As Object = AppHelpers.NodeAccessor.GetCells(node)

        If AppHelpers.RowSelector2.Select(noteTable, AppHelpers.FilterBuilder3.BuildFilter(filterPrefix, AppHelpers.SessionState.ToDisplayText(nodeCells(AppHelpers.EnumLookup.GetInt(378264))), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(378268) Then
            Return AppHelpers.EnumLookup.GetInt(378272) <> 0
        Else
            Return AppHelpers.EnumLookup.GetInt(378276) <> 0
        End If
    End Function

    ''' <summary>
    ''' Recolours each direct child of the node being expanded, choosing the colour before the
    ''' children are shown. One colour is used when the child has note rows and also has children of
    ''' its own, the other in every other case.
    ''' </summary>
    Private Sub UpdateChildNodeIcons(sender As Object, e As AdvancedDataGridView.ExpandingEventArgs) Handles tgv_Taxonomy.NodeExpanding

        For Each var As AdvancedDataGridView.TreeGridNode In e.Node.Nodes
            ' The Try sits inside the loop, so an exception on one child only skips that child's
            ' colouring and the remaining children are still processed.
            Try
                ' And, not AndAlso, is used here, so NodeHasData queries the table for every
                ' child, even one without children.
                If NodeHasData(var) And var.HasChildren Then
                    AppHelpers.StyleAppearanceSetter.SetValue(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(var), AppHelpers.ColorPalette.GetColor())
                Else
                    AppHelpers.StyleAppearanceSetter.SetValue(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(var), AppHelpers.ColorProvider.GetColor())
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Shows or hides the save button and the HTML editor's parent and container, then clears the
    ''' editor. It then fills the editor from a cell of the clicked row (taken from e). The index
    ''' read from the grid's current cell decides which cell is loaded.
    ''' </summary>
    Private Sub TaxonomyCellClicked(sender As Object, e As DataGridViewCellEventArgs)
        Try
            AppHelpers.VisibilitySetter.SetVisible(btn_SaveData, AppHelpers.EnumLookup.GetInt(378280) <> 0)
            AppHelpers.VisibilitySetter.SetVisible(AppHelpers.ControlParentAccessor.GetParent(HtmlEditor1), AppHelpers.EnumLookup.GetInt(378284) <> 0)
            AppHelpers.VisibilitySetter.SetVisible(AppHelpers.ContainerAccessor.GetContainer(HtmlEditor1), AppHelpers.EnumLookup.GetInt(378288) <> 0)
            ' The editor is cleared first, so the no-load branch and any caught exception both
            ' leave it empty rather than still showing the previous node's text.
            AppHelpers.HtmlEditorClearer.SetHtml(HtmlEditor1, "")

            ' Each branch reads a different looked-up cell index of the same row. The third
            ' matching value loads nothing.
            If AppHelpers.RowIndexer.GetIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(378292) Then
                AppHelpers.HtmlEditorClearer.SetHtml(HtmlEditor1, AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.GetNodeForRow(AppHelpers.EventRowIndexReader.GetIndex(e)).Cells, AppHelpers.EnumLookup.GetInt(378296)))))
            ElseIf AppHelpers.RowIndexer.GetIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(378300) Then
                AppHelpers.HtmlEditorClearer.SetHtml(HtmlEditor1, AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.GetNodeForRow(AppHelpers.EventRowIndexReader.GetIndex(e)).Cells, AppHelpers.EnumLookup.GetInt(378304)))))
            ElseIf AppHelpers.RowIndexer.GetIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(378308) Then
            Else
                AppHelpers.HtmlEditorClearer.SetHtml(HtmlEditor1, AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.GetNodeForRow(AppHelpers.EventRowIndexReader.GetIndex(e)).Cells, AppHelpers.EnumLookup.GetInt(378312)))))
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Works like StartNodeDrag but on tgv_Financial, gated on a cell comparison and on the node's
    ''' colour.
    ''' </summary>
    Private Sub FinancialGridMouseDown(e As Object, f As MouseEventArgs)
        ' Proceeds only when the current node's cell equals the matching cell of the top-level
        ' node at a looked-up index. The third argument is the comparison mode flag.
        If AppHelpers.RangeEquality.AreEqual(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Financial.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(378316))), AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Financial.Nodes(AppHelpers.EnumLookup.GetInt(378320)).Cells, AppHelpers.EnumLookup.GetInt(378324))), AppHelpers.EnumLookup.GetInt(378328) <> 0) Then

            ' Nodes styled with the default colour from NodeStyleColorProvider give an audible
            ' alert instead of starting a drag.
            If AppHelpers.ObjectEqualityChecker.IsEqual(AppHelpers.StyleColorReader.GetValue(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(tgv_Financial.CurrentNode)), AppHelpers.NodeStyleColorProvider.CreateDefault()) Then
                AppHelpers.AlertBeeper.ShowAlert()
            Else
                Dim hti As DataGridView.HitTestInfo
                hti = AppHelpers.GridHitTester.HitTest(tgv_Financial, AppHelpers.CellMouseRowReader.Read(f), AppHelpers.CellMouseColumnReader.Read(f))
                If AppHelpers.CurrentRowIndexReader.GetRowIndex(hti) < AppHelpers.EnumLookup.GetInt(378332) Then Exit Sub

                Dim toadd As DataRowView
                toadd = CType(AppHelpers.BoundItemReader.GetDataBoundItem(AppHelpers.GridRowGetter.GetRow(tgv_Financial.Rows, AppHelpers.CurrentRowIndexReader.GetRowIndex(hti))), DataRowView)
                Dim DROP As DragDropEffects
                ' Builds the same payload shape as StartNodeDrag: the replaced cell text wrapped
                ' in the same fixed string, taken from the current node.
                DROP = AppHelpers.DragDropStarter.DoDragDrop(Me.tgv_Financial, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(58819), AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Financial.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(378336))))), AppHelpers.ManifestDataHolder.GetString2(4552), AppHelpers.ManifestDataHolder.GetString2(59025)), AppHelpers.ManifestDataHolder.GetString2(58819)), CType(AppHelpers.EnumLookup.GetInt(378340), DragDropEffects))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Collapses or restores SplitContainer4's panel and moves Button4 to match, keeping its Y. The
    ''' two label strings are applied in the opposite order from ToggleTaxonomyPanel2.
    ''' </summary>
    Private Sub ToggleFinancialPanel(sender As Object, e As EventArgs) Handles Button4.Click
        If AppHelpers.PanelCollapsedReader.IsCollapsed(SplitContainer4) = False Then
            AppHelpers.PanelCollapser.SetCollapsed(SplitContainer4, AppHelpers.EnumLookup.GetInt(378344) <> 0)
            ' When collapsed, Button4 goes to a fixed looked-up X.
            AppHelpers.LocationSetter.SetLocation(Button4, New Point(AppHelpers.EnumLookup.GetInt(378348), AppHelpers.YCoordinateReader.GetY(AppHelpers.ControlLocationReader.GetLocation(Button4))))
            AppHelpers.ButtonTextSetter.SetText(Button4, AppHelpers.ManifestDataHolder.GetString2(385309))
        Else
            AppHelpers.PanelCollapser.SetCollapsed(SplitContainer4, AppHelpers.EnumLookup.GetInt(378352) <> 0)
            ' When restored, Button4 sits on the splitter line. For example, a container X of 10
            ' and a SplitterDistance of 300 give an X of 310.
            AppHelpers.LocationSetter.SetLocation(Button4, New Point(AppHelpers.XCoordinateReader.GetX(AppHelpers.ControlLocationReader.GetLocation(SplitContainer4)) + AppHelpers.SplitterLayoutReader.GetSplitterDistance(SplitContainer4), AppHelpers.YCoordinateReader.GetY(AppHelpers.ControlLocationReader.GetLocation(Button4))))
            AppHelpers.ButtonTextSetter.SetText(Button4, AppHelpers.ManifestDataHolder.GetString2(385361))
        End If
    End Sub

    Private Sub AlignButton4WithSplitter(sender As Object, e As SplitterEventArgs) Handles SplitContainer4.SplitterMoved
        ' Keeps Button4 on the splitter line after a user drags the splitter, using the same
        ' formula as the restore branch of ToggleFinancialPanel.
        AppHelpers.LocationSetter.SetLocation(Button4, New Point(AppHelpers.XCoordinateReader.GetX(AppHelpers.ControlLocationReader.GetLocation(SplitContainer4)) + AppHelpers.SplitterLayoutReader.GetSplitterDistance(SplitContainer4), AppHelpers.YCoordinateReader.GetY(AppHelpers.ControlLocationReader.GetLocation(Button4))))
    End Sub

    ''' <summary>
    ''' Collapses or restores SplitContainer1's panel and repositions Button5 against the form's
    ''' right edge or against the splitter.
    ''' </summary>
    Private Sub ToggleTaxonomyPanel2(sender As Object, e As EventArgs) Handles Button5.Click
        If AppHelpers.SplitPanelCollapseReader.IsCollapsed(SplitContainer1) = False Then
            AppHelpers.SplitPanelCollapser.SetCollapsed(SplitContainer1, AppHelpers.EnumLookup.GetInt(378356) <> 0)
            ' The X is the form width minus the button width minus a looked-up margin. With a form
            ' width of 1200 and a button width of 30, it is 1170 minus that margin, so the
            ' button's right edge stays the margin away from the form's right edge.
            AppHelpers.LocationSetter.SetLocation(Button5, New Point(AppHelpers.ControlWidth.GetFormWidth(Me) - AppHelpers.ControlWidth.GetWidth(Button5) - AppHelpers.EnumLookup.GetInt(378360), AppHelpers.YCoordinateReader.GetY(AppHelpers.ControlLocationReader.GetLocation(Button5))))
            AppHelpers.ButtonTextSetter.SetText(Button5, AppHelpers.ManifestDataHolder.GetString2(385361))
        Else
            AppHelpers.SplitPanelCollapser.SetCollapsed(SplitContainer1, AppHelpers.EnumLookup.GetInt(378364) <> 0)
            ' Puts Button5's right edge the margin to the left of the splitter: container X +
            ' SplitterDistance − button width − margin. The Y is read from Button4's location, not
            ' Button5's.
            AppHelpers.LocationSetter.SetLocation(Button5, New Point(AppHelpers.XCoordinateReader.GetX(AppHelpers.ControlLocationReader.GetLocation(SplitContainer1)) + AppHelpers.SplitterLayoutReader.GetSplitterDistance(SplitContainer1) - AppHelpers.ControlWidth.GetWidth(Button5) - AppHelpers.EnumLookup.GetInt(378368), AppHelpers.YCoordinateReader.GetY(AppHelpers.ControlLocationReader.GetLocation(Button4))))
            AppHelpers.ButtonTextSetter.SetText(Button5, AppHelpers.ManifestDataHolder.GetString2(385309))
        End If
    End Sub

    Private Sub AlignButton5WithSplitter(sender As Object, e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        ' Re-applies the same left-of-splitter position whenever SplitContainer1's splitter moves,
        ' again taking the Y from Button4.
        AppHelpers.LocationSetter.SetLocation(Button5, New Point(AppHelpers.XCoordinateReader.GetX(AppHelpers.ControlLocationReader.GetLocation(SplitContainer1)) + AppHelpers.SplitterLayoutReader.GetSplitterDistance(SplitContainer1) - AppHelpers.ControlWidth.GetWidth(Button5) - AppHelpers.EnumLookup.GetInt(378372), AppHelpers.YCoordinateReader.GetY(AppHelpers.ControlLocationReader.GetLocation(Button4))))
    End Sub
#End Region ''' ''''''' SplitPanel & TreeView Design '''''''''''''''''''

    Private Sub OnFormLoad(sender As Object, e As EventArgs)
        Try
            ' Any exception from FormCloser.Apply is caught and ignored, so loading goes on.
            AppHelpers.FormCloser.Apply(Me)
        Catch ex As Exception
        End Try
    End Sub

#Region "Word Form Loading , Row Entering, Remove Extra Bookmark"

    ''' <summary>
    ''' Despite its name, removes bookmarks from _richDocument. It removes each bookmark whose name
    ''' differs from a reserved name and whose key matches no more than a threshold count of rows in
    ''' the notes table.
    ''' </summary>
    Private Sub SaveBookmarksToDocument()
        Try
            ' Matches are collected first and removed in a second pass, so the indexed loop never
            ' reads the bookmark collection while it is shrinking.
            Dim bmardownTaxdiI As ArrayList = AppHelpers.ListFactory.CreateStyle()

            ' The loop bounds and step are looked-up integers. The upper bound is the bookmark
            ' count minus one of them.
            For n As Integer = AppHelpers.EnumLookup.GetInt(378380) To AppHelpers.ParagraphCounter.Count(AppHelpers.DocumentAccessor.GetBookmarks(_richDocument)) - AppHelpers.EnumLookup.GetInt(378376) Step AppHelpers.EnumLookup.GetInt(378392)
                ' CompareString returns 0 on equality, so a nonzero result here means the name is
                ' not the reserved one. The last argument selects the comparison mode.
                If AppHelpers.StringComparer.CompareString(AppHelpers.BookmarkNameReader.GetName(AppHelpers.BookmarkItemReader.GetItem(AppHelpers.DocumentAccessor.GetBookmarks(_richDocument), n)), AppHelpers.ManifestDataHolder.GetString2(386376), AppHelpers.EnumLookup.GetInt(378384) <> 0) <> 0 Then
                    ' The key has the same form SaveTaxonomyNode passes to BuildNodeKey. For row
                    ' index 7 and a bookmark named Bk, it is "7" + separator + "Bk".
                    If AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(19827)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(382739), AppHelpers.SessionState.ToStr(AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.IndexFormatter.ToText(_currentRowIndex), AppHelpers.ManifestDataHolder.GetString2(59025), AppHelpers.BookmarkNameReader.GetName(AppHelpers.BookmarkItemReader.GetItem(AppHelpers.DocumentAccessor.GetBookmarks(_richDocument), n)))), AppHelpers.ManifestDataHolder.GetString2(12688))).Length <= AppHelpers.EnumLookup.GetInt(378388) Then
                        Dim added As Integer = AppHelpers.ListIndexer.Add(bmardownTaxdiI, AppHelpers.BookmarkItemReader.GetItem(AppHelpers.DocumentAccessor.GetBookmarks(_richDocument), n)) 'tag 
                    End If
                End If
            Next

            For Each bmardownBcc As Object In bmardownTaxdiI

                AppHelpers.BookmarkRemover.Remove(AppHelpers.DocumentAccessor.GetBookmarks(_richDocument), bmardownBcc)

            Next
        Catch ex As Exception
            ' Any failure during the scan or the removal shows one fixed message. Bookmarks
            ' already removed stay removed.
            Dim critical1 As DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.ManifestDataHolder.GetString2(388195))
        End Try

    End Sub


#End Region

#Region "Events"
    Private Sub OnPlaceholderClick(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Runs only while _autoExpandEnabled is True. It saves the document in Doc format, makes a
    ''' working copy, sends it with a statement keyed by _currentRowIndex, then deletes the copy.
    ''' </summary>
    Private Sub SaveDocumentToDatabase(sender As Object, e As EventArgs) Handles btn_Save.Click


        If _autoExpandEnabled = True Then
            Try
                AppHelpers.DocumentSaver.SaveDocument(_richDocument, _currentFilePath, DevExpress.XtraRichEdit.DocumentFormat.Doc)
                ' The copy path is the application path + a fixed segment + the tail of
                ' _currentFilePath from the first occurrence of a marker. If the marker is at
                ' position 12, characters 12 onward are kept.
                Dim filenameAddbsx As String = AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.AppPaths2.GetPath(), AppHelpers.ManifestDataHolder.GetString2(388644), AppHelpers.StringSlicer.Substring(_currentFilePath, AppHelpers.CharIndexFinder.IndexOf(_currentFilePath, AppHelpers.ManifestDataHolder.GetString2(3022))))
                Dim gyt As Byte()
                Dim cmd As OleDbCommand
                Try
                    ' A copy failure only shows a message. The steps below still encode and send
                    ' using the copy's path.
                    AppHelpers.FileCopier.CopyFile(_currentFilePath, filenameAddbsx, AppHelpers.EnumLookup.GetInt(378396) <> 0)
                Catch ex As Exception
                    Dim erroor As DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(388657), AppHelpers.ExceptionFormatter.FormatMessage(ex)))
                End Try

                ' The copy's path goes through Base64Encoder.Encode, and the result is converted
                ' to the byte array used as the parameter value.
                gyt = AppHelpers.SessionState.ToValue(AppHelpers.Base64Encoder.Encode(filenameAddbsx))
                cmd = AppHelpers.CommandFactory.Create()
                ' The row index is appended to the fixed statement text, while the document data
                ' travels separately as the named parameter.
                AppHelpers.CommandTextSetter.SetText(cmd, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(388662), AppHelpers.IndexFormatter.ToText(_currentRowIndex)))
                Dim p5 As OleDbParameter = AppHelpers.ParameterValueAdder.Add(AppHelpers.CommandAccessor.GetParameters(cmd), AppHelpers.ManifestDataHolder.GetString2(358813), gyt)

                ' The connection is set up again on every save, using the configured connection
                ' string joined with the source path.
                _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppSettings.ConnectionString, AppHelpers.AppSettings.SourcePath), AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(378400))
                ' A result that does not equal the looked-up expected value shows
                ' AppSettings.ConnectionStatus, the same object handed to ExecuteNonQueryNew.
                If Not AppHelpers.ResultChecker.IsEqual(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.GetText(cmd), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.ToValue(cmd)), AppHelpers.EnumLookup.GetInt(378404), AppHelpers.EnumLookup.GetInt(378408) <> 0) Then
                    Dim flagx As DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.AppSettings.ConnectionStatus)
                End If

                Try
                    ' The working copy is removed after the statement runs, whether or not the
                    ' statement succeeded.
                    If AppHelpers.FileChecker.Exists(filenameAddbsx) Then
                        AppHelpers.FileDeleter.Delete(filenameAddbsx)
                    End If
                Catch ex As Exception
                    Try
                        ' If deleting throws, every process with the looked-up name is killed and
                        ' the delete is tried once more. A second failure shows a message.
                        For Each sUIn__1 As System.Diagnostics.Process In AppHelpers.RunningProcessFinder.GetProcessesByName(AppHelpers.ManifestDataHolder.GetString2(12475))
                            AppHelpers.ProcessKiller.Kill(sUIn__1)
                        Next


                        If AppHelpers.FileChecker.Exists(filenameAddbsx) Then
                            AppHelpers.FileDeleter.Delete(filenameAddbsx)
                        End If
                    Catch ex1 As Exception
                        Dim erroor As DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(388773), AppHelpers.ExceptionFormatter.FormatMessage(ex1)))


                    End Try
                End Try

            Catch ex As Exception
                ' An error in the save, the path building or the command setup lands here. Work
                ' done before the error, such as the Doc save, is not undone.
                Dim erroor As DialogResult = AppHelpers.MessageDisplayer.Show(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(388778), AppHelpers.ExceptionFormatter.FormatMessage(ex)))
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Captures the selection as a new bookmark, pastes clipboard text into HtmlEditor1, and stores
    ''' the resulting HTML plus the bookmark name in the current node's cells. It then calls
    ''' BuildNodeKey and saves the document. Exceptions are caught and dropped.
    ''' </summary>
    Private Sub SaveTaxonomyNode(sender As Object, e As EventArgs)
        Try
            ' Existing bookmarks for the node are removed first, before the new bookmark over the
            ' current selection is created.
            RemoveBookmarks(tgv_Taxonomy.CurrentNode)
            Dim bokmark As Bookmark = AppHelpers.BookmarkCreator.CreateBookmark(AppHelpers.DocumentAccessor.GetBookmarks(_richDocument), AppHelpers.DocumentSelectionReader.GetRange(_richDocument), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(75992), AppHelpers.KeyConverter.ToKey(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(378428)))))
            Dim noteid As String = ""
            AppHelpers.EditorCommandInvoker.Focus(WordEditor)
            ' Focus, a looked-up sleep and processing pending events all happen before the
            ' clipboard is read, giving the UI time to settle.
            AppHelpers.ThreadSleepHelper.Wait(AppHelpers.EnumLookup.GetInt(378432))
            AppHelpers.PendingEventsProcessor.Run()
            ' A nonzero comparison with "" means the cleaned clipboard text is not empty.
            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ClipboardReader.GetText())), "", AppHelpers.EnumLookup.GetInt(378436) <> 0) <> 0 Then
                AppHelpers.HtmlEditorClearer.SetHtml(HtmlEditor1, "")
                AppHelpers.EditorActionRunner.Paste(HtmlEditor1)
                AppHelpers.ErrorNotifier.Notify(AppHelpers.ManifestDataHolder.GetString2(386391))
                noteid = AppHelpers.StringConverter2.AsString(AppHelpers.HtmlTextReader.GetHtml(HtmlEditor1))
            Else
                ' With an empty clipboard the method ends here, leaving the newly created bookmark
                ' in the document with no cell update.
                Exit Sub
            End If

            ' The three-way branch on the current cell index mirrors RefreshNodeEditor. Each
            ' writing branch passes a different AppSettings value (ElapsedSeconds, Current or
            ' Original) to BuildNodeKey, and the third matching value writes nothing.
            If AppHelpers.RowIndexer.GetIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(378440) Then
                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(378444)), noteid)
                Dim nodeCells As Object = AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                nodeCells(AppHelpers.EnumLookup.GetInt(378456)) = AppHelpers.BookmarkNameReader.GetName(bokmark)
                ' The fourth argument is the "<row index><separator><bookmark name>" key that
                ' SaveBookmarksToDocument looks for in the notes table.
                BuildNodeKey(tgv_Taxonomy.CurrentNode, noteid, AppHelpers.AppSettings.ElapsedSeconds, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.IndexFormatter.ToText(_currentRowIndex), AppHelpers.ManifestDataHolder.GetString2(59025), AppHelpers.BookmarkNameReader.GetName(bokmark)))
                ' Calls the save handler directly. It still does nothing unless _autoExpandEnabled
                ' is True.
                SaveDocumentToDatabase(Nothing, AppHelpers.EmptyEventArgsProvider.CreateArgs())
            ElseIf AppHelpers.RowIndexer.GetIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(378472) Then
                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(378476)), noteid)
                Dim nodeCells As Object = AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                nodeCells(AppHelpers.EnumLookup.GetInt(378488)) = AppHelpers.BookmarkNameReader.GetName(bokmark)
                BuildNodeKey(tgv_Taxonomy.CurrentNode, noteid, AppHelpers.AppSettings.Current, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.IndexFormatter.ToText(_currentRowIndex), AppHelpers.ManifestDataHolder.GetString2(59025), AppHelpers.BookmarkNameReader.GetName(bokmark)))
                SaveDocumentToDatabase(Nothing, AppHelpers.EmptyEventArgsProvider.CreateArgs())
            ElseIf AppHelpers.RowIndexer.GetIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(378504) Then
                Exit Sub
            Else
                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(378508)), noteid)
                Dim nodeCells As Object = AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                nodeCells(AppHelpers.EnumLookup.GetInt(378520)) = AppHelpers.BookmarkNameReader.GetName(bokmark)
                BuildNodeKey(tgv_Taxonomy.CurrentNode, noteid, AppHelpers.AppSettings.Original, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.IndexFormatter.ToText(_currentRowIndex), AppHelpers.ManifestDataHolder.GetString2(59025), AppHelpers.BookmarkNameReader.GetName(bokmark)))
                SaveDocumentToDatabase(Nothing, AppHelpers.EmptyEventArgsProvider.CreateArgs())
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Walks tgv_Taxonomy by a path of numeric child indexes split on one separator character. If
    ''' the final node's title contains selectedTitle, it optionally marks and records the node,
    ''' then selects it and scrolls to it.
    ''' </summary>
    Private Sub SelectNodeByPath(ByVal path As String, ByVal selectedTitle As String, Optional ByVal isSelected As Boolean = False, Optional isExpand As Boolean = True)
        Dim arr As Array = AppHelpers.StringSplitter2.Split(path, New Char() {ChrW(AppHelpers.EnumLookup.GetInt(378544))})

        Dim lastnodeaa As AdvancedDataGridView.TreeGridNode
        lastnodeaa = Nothing

        ' The loop starts near the end of the split array. The first non-empty piece indexes
        ' tgv_Taxonomy.Nodes, and each later piece indexes the children of the node reached so
        ' far, which is expanded before the step.
        For i As Integer = AppHelpers.ArrayLengthReader.GetLength(arr) - AppHelpers.EnumLookup.GetInt(378548) To AppHelpers.EnumLookup.GetInt(378560) Step AppHelpers.EnumLookup.GetInt(378556)
            ' Empty pieces, such as those from a doubled or trailing separator, are skipped and do
            ' not change the current node.
            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ArrayAccess.GetItem(arr, i))), "", AppHelpers.EnumLookup.GetInt(378552) <> 0) <> 0 Then
                If lastnodeaa IsNot Nothing Then
                    Dim exp As Boolean = lastnodeaa.Expand()
                    ' Each piece is parsed as a Double and then CInt-rounded, so "3" and "3.0"
                    ' both reach child 3.
                    lastnodeaa = lastnodeaa.Nodes(CInt(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ArrayAccess.GetItem(arr, i))))
                Else
                    lastnodeaa = tgv_Taxonomy.Nodes(CInt(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ArrayAccess.GetItem(arr, i))))
                End If
            End If
        Next

        ' The match is a normalized "contains" test rather than equality, so the given title may
        ' be only part of the node's title text.
        If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.NodeAccessor.GetCells(lastnodeaa)(AppHelpers.EnumLookup.GetInt(378572)))), AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(selectedTitle)))) Then
            If isExpand = True Then
                OpenNodeDetails(lastnodeaa)
                ' Only nodes opened here are added to _selectedItems, and a node reached twice is
                ' added twice.
                Dim indexor As Integer = AppHelpers.ListIndexer.Add(_selectedItems, lastnodeaa)
            End If

            If isSelected = True Then
                AppHelpers.GridCurrentCellSetter.SetCurrentCell(tgv_Taxonomy, AppHelpers.CellCollectionAccessor.GetCell(lastnodeaa.Cells, AppHelpers.EnumLookup.GetInt(378576)))
                ' Scrolls so the row appears a looked-up number of rows below the top. Math.Max
                ' keeps the first displayed row at 0 or above: row 3 with an offset of 5 gives 0.
                AppHelpers.GridScrollPositioner.SetFirstDisplayedRow(tgv_Taxonomy, Math.Max(0, AppHelpers.CellIndexReader.GetRowIndex(AppHelpers.CellCollectionAccessor.GetCell(lastnodeaa.Cells, AppHelpers.EnumLookup.GetInt(378580))) - AppHelpers.EnumLookup.GetInt(378584)))
            End If
        End If

        ' Focus returns to the grid whether or not the title matched.
        Dim flag As Boolean = AppHelpers.ControlFocuser.Focus(tgv_Taxonomy)
    End Sub

    ''' <summary>
    ''' Only resets the node's default cell style colour to the value from EmptyBackColorProvider.
    ''' Nothing else about the node changes.
    ''' </summary>
    Private Sub OpenNodeDetails(node As AdvancedDataGridView.TreeGridNode)
        AppHelpers.StyleAppearanceSetter.SetValue(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(node), AppHelpers.EmptyBackColorProvider.GetValue())
    End Sub


#End Region


#Region "TextBox"
    ''' <summary>
    ''' Clears the text box and changes its text colour on entry. SetWebTextBoxDefault restores the
    ''' default text and colour when focus leaves.
    ''' </summary>
    Private Sub ResetWebTextBox(sender As Object, e As EventArgs) Handles WebTextBox1.Enter
        Call AppHelpers.ControlTextWriter.SetText(WebTextBox1, "")
        Call AppHelpers.ForeColorSetter.SetForeColor(WebTextBox1, AppHelpers.ForeColorProvider.GetColor())
    End Sub

    ''' <summary>
    ''' Any key press opens the node-search dialog modally, as long as the grid has more top-level
    ''' nodes than a looked-up count. Both search text boxes are cleared before the dialog is shown.
    ''' </summary>
    Private Sub OpenNodeSearch(sender As Object, e As KeyEventArgs) Handles WebTextBox1.KeyDown
        If tgv_Taxonomy.Nodes.Count > AppHelpers.EnumLookup.GetInt(378588) Then
            Dim fnd = New Frm_NewSelectNodeNew
            ' The dialog receives the export dataset, the cleaned typed text and ResultTable.
            fnd.SendOption(AppHelpers.AppSettings.ExportData, AppHelpers.SessionState.Clean(AppHelpers.TextBoxReader.GetText(WebTextBox1)), ResultTable)


            Call AppHelpers.ControlLocationSetter.SetLocation(fnd, New Point(AppHelpers.PointX.GetPoint(AppHelpers.ControlLocationReader.GetLocation(WordEditor))))

            Call AppHelpers.ControlTextWriter.SetText(fnd.txt_Search, "")
            Call AppHelpers.ControlTextWriter.SetText(WebTextBox1, "")

            Dim starterRes As DialogResult = AppHelpers.DialogRunner.ShowDialog(fnd)

            ' After the dialog closes, a set IsAutoSave flag triggers navigation to the node whose
            ' path NodePaths holds for AppSettings.TemplateName.
            If AppHelpers.AppSettings.IsAutoSave Then
                ' The flag is reset before navigating, so one dialog session navigates at most
                ' once.
                AppHelpers.AppSettings.IsAutoSave = AppHelpers.EnumLookup.GetInt(378592) <> 0
                Dim GoToElement As String = AppHelpers.StringConverter.ToText(AppHelpers.HashLookup.GetValue(NodePaths, AppHelpers.AppSettings.TemplateName))
                Try
                    SelectNodeByPath(GoToElement, AppHelpers.AppSettings.TemplateName, AppHelpers.EnumLookup.GetInt(378596) <> 0, AppHelpers.EnumLookup.GetInt(378600) <> 0)
                Catch ex As Exception
                End Try


                ' TemplateName and OutputFile are cleared even if navigation threw, so the next
                ' search starts without them.
                AppHelpers.AppSettings.TemplateName = ""
                AppHelpers.AppSettings.OutputFile = ""

            End If
            Call AppHelpers.ControlTextWriter.SetText(WebTextBox1, "")
        End If
    End Sub

    Private Sub SetWebTextBoxDefault(sender As Object, e As EventArgs) Handles WebTextBox1.Leave
        ' Puts back a fixed default text and colour when focus leaves.
        Call AppHelpers.ControlTextWriter.SetText(WebTextBox1, AppHelpers.ManifestDataHolder.GetString2(217678))
        Call AppHelpers.ForeColorSetter.SetForeColor(WebTextBox1, AppHelpers.BlankColorProvider.GetColor())
    End Sub
#End Region

#Region "Radio Button"
    ''' <summary>
    ''' Re-reads HtmlEditor1 into the current node's cell after removing the node's bookmarks, then
    ''' calls BuildNodeKey with an empty key and shows or hides the save button and editor. The
    ''' three-way branch matches SaveTaxonomyNode, including the branch that does nothing.
    ''' </summary>
    Private Sub RefreshNodeEditor(sender As Object, e As EventArgs)
        If tgv_Taxonomy.CurrentNode IsNot Nothing Then
            If AppHelpers.RowIndexer.GetIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(378604) Then

                Dim level As String = ""

                RemoveBookmarks(tgv_Taxonomy.CurrentNode)

                ' CompareString returns 0 on equality, so the editor body is cleared first only
                ' for nodes whose normalized key cell equals a fixed normalized string. For those
                ' nodes the stored value is the emptied editor's HTML.
                If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(378616))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(471871)), AppHelpers.EnumLookup.GetInt(378620) <> 0) = 0 Then
                    Call AppHelpers.EditorBodyClearer.Clear(HtmlEditor1)
                    level = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.HtmlTextReader.GetHtml(HtmlEditor1)))
                Else
                    level = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.HtmlTextReader.GetHtml(HtmlEditor1)))
                End If

                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(378624)), level)

                ' Passes an empty key, unlike SaveTaxonomyNode, because no new bookmark is created
                ' in this path.
                BuildNodeKey(tgv_Taxonomy.CurrentNode, level, AppHelpers.AppSettings.ElapsedSeconds, "")
                AppHelpers.VisibilitySetter.SetVisible(btn_SaveData, AppHelpers.EnumLookup.GetInt(378628) <> 0)
                AppHelpers.VisibilitySetter.SetVisible(AppHelpers.ControlParentAccessor.GetParent(HtmlEditor1), AppHelpers.EnumLookup.GetInt(378632) <> 0)
                AppHelpers.VisibilitySetter.SetVisible(AppHelpers.ContainerAccessor.GetContainer(HtmlEditor1), AppHelpers.EnumLookup.GetInt(378636) <> 0)
            ElseIf AppHelpers.RowIndexer.GetIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(378640) Then

                Dim level As String = ""

                RemoveBookmarks(tgv_Taxonomy.CurrentNode)

                If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(378652))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(471871)), AppHelpers.EnumLookup.GetInt(378656) <> 0) = 0 Then
                    Call AppHelpers.EditorBodyClearer.Clear(HtmlEditor1)
                    level = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.HtmlTextReader.GetHtml(HtmlEditor1)))
                Else
                    level = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.HtmlTextReader.GetHtml(HtmlEditor1)))
                End If

                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(378660)), level)

                BuildNodeKey(tgv_Taxonomy.CurrentNode, level, AppHelpers.AppSettings.Current, "")
                AppHelpers.VisibilitySetter.SetVisible(btn_SaveData, AppHelpers.EnumLookup.GetInt(378664) <> 0)
                AppHelpers.VisibilitySetter.SetVisible(AppHelpers.ControlParentAccessor.GetParent(HtmlEditor1), AppHelpers.EnumLookup.GetInt(378668) <> 0)
                AppHelpers.VisibilitySetter.SetVisible(AppHelpers.ContainerAccessor.GetContainer(HtmlEditor1), AppHelpers.EnumLookup.GetInt(378672) <> 0)
            ElseIf AppHelpers.RowIndexer.GetIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(378676) Then
            Else
                Dim level As String = ""

                RemoveBookmarks(tgv_Taxonomy.CurrentNode)


                If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(378688))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(471871)), AppHelpers.EnumLookup.GetInt(378692) <> 0) = 0 Then

                    Call AppHelpers.EditorBodyClearer.Clear(HtmlEditor1)
                    level = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.HtmlTextReader.GetHtml(HtmlEditor1)))


                Else
                    level = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.HtmlTextReader.GetHtml(HtmlEditor1)))
                End If

                AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(378696)), level)

                BuildNodeKey(tgv_Taxonomy.CurrentNode, level, AppHelpers.AppSettings.Original, "")
                AppHelpers.VisibilitySetter.SetVisible(btn_SaveData, AppHelpers.EnumLookup.GetInt(378700) <> 0)
                AppHelpers.VisibilitySetter.SetVisible(AppHelpers.ControlParentAccessor.GetParent(HtmlEditor1), AppHelpers.EnumLookup.GetInt(378704) <> 0)
                AppHelpers.VisibilitySetter.SetVisible(AppHelpers.ContainerAccessor.GetContainer(HtmlEditor1), AppHelpers.EnumLookup.GetInt(378708) <> 0)
            End If
        End If

    End Sub

#End Region


#Region "Save Excell, Word, Email ..."

    Private Sub OnSpreadsheetSheetChanged(sender As Object, e As AxOWC11.ISpreadsheetEventSink_SheetChangeEvent) Handles ExcelSpreadsheet.SheetChange
        ' Every sheet change sets a looked-up flag on the spreadsheet's active worksheet through
        ' SheetProtectionToggler.
        Call AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelSpreadsheet)), AppHelpers.EnumLookup.GetInt(378712) <> 0)
    End Sub

#End Region
    Private Sub InvokeTagMenuClick(sender As Object, e As EventArgs)
        ' Forwards to the tag menu handler on FormRegistry.LicenseConfig, passing Nothing for both
        ' arguments.
        AppHelpers.FormRegistry.LicenseConfig.TagToolStripMenuItem_Click(Nothing, Nothing)
    End Sub
    Private Sub OpenPendingIssues(sender As Object, e As EventArgs)
        ' Opens the pending-issues dialog modally for the current document name. The dialog's
        ' result is not acted on.
        Dim frmpendingissues As New frm_PendingIssues

        frmpendingissues.SendOption(_currentDocumentName)
        Dim rmd As DialogResult = AppHelpers.DialogRunner.ShowDialog(frmpendingissues)
    End Sub

    ''' <summary>
    ''' The three protection levels differ only in the looked-up enabled flag for SpreadsheetEditor
    ''' and the permissions value cast to WorksheetProtectionPermissions. All three use the same
    ''' fixed protection string.
    ''' </summary>
    Private Sub ApplySheetProtectionLevelOne(sender As Object, e As EventArgs)
        AppHelpers.ControlEnabler.SetEnabled(SpreadsheetEditor, AppHelpers.EnumLookup.GetInt(378716) <> 0)


        ' Protection is applied only to an unprotected active sheet. A sheet that is already
        ' protected keeps its earlier permissions even when another level is chosen.
        If Not AppHelpers.SheetProtectionChecker.IsProtected(AppHelpers.SpreadsheetPartReader.GetActiveWorksheet(SpreadsheetEditor)) Then
            AppHelpers.WorksheetProtector.Protect(AppHelpers.SpreadsheetPartReader.GetActiveWorksheet(SpreadsheetEditor), AppHelpers.ManifestDataHolder.GetString2(272207), CType(AppHelpers.EnumLookup.GetInt(378720), DevExpress.Spreadsheet.WorksheetProtectionPermissions))
        End If
    End Sub
    Private Sub ApplySheetProtectionLevelTwo(sender As Object, e As EventArgs)
        AppHelpers.ControlEnabler.SetEnabled(SpreadsheetEditor, AppHelpers.EnumLookup.GetInt(378724) <> 0)


        If Not AppHelpers.SheetProtectionChecker.IsProtected(AppHelpers.SpreadsheetPartReader.GetActiveWorksheet(SpreadsheetEditor)) Then
            AppHelpers.WorksheetProtector.Protect(AppHelpers.SpreadsheetPartReader.GetActiveWorksheet(SpreadsheetEditor), AppHelpers.ManifestDataHolder.GetString2(272207), CType(AppHelpers.EnumLookup.GetInt(378728), DevExpress.Spreadsheet.WorksheetProtectionPermissions))
        End If
    End Sub
    Private Sub ApplySheetProtectionLevelThree(sender As Object, e As EventArgs)
        AppHelpers.ControlEnabler.SetEnabled(SpreadsheetEditor, AppHelpers.EnumLookup.GetInt(378732) <> 0)


        If Not AppHelpers.SheetProtectionChecker.IsProtected(AppHelpers.SpreadsheetPartReader.GetActiveWorksheet(SpreadsheetEditor)) Then
            AppHelpers.WorksheetProtector.Protect(AppHelpers.SpreadsheetPartReader.GetActiveWorksheet(SpreadsheetEditor), AppHelpers.ManifestDataHolder.GetString2(272207), CType(AppHelpers.EnumLookup.GetInt(378736), DevExpress.Spreadsheet.WorksheetProtectionPermissions))
        End If
    End Sub


    ''' <summary>
    ''' Suppresses one Control-key shortcut in the HTML editor; the key code it targets is a
    ''' looked-up integer.
    ''' </summary>
    Private Sub HtmlEditorKeyDown(sender As Object, e As KeyEventArgs) Handles HtmlEditor1.KeyDown
        ' And, not AndAlso, is used, so the key code is read even when Control is not held.
        If AppHelpers.ControlKeyChecker.IsControl(e) And CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)) = AppHelpers.EnumLookup.GetInt(378740) Then

            AppHelpers.KeyEventFlagSetter.SetSuppress(e, AppHelpers.EnumLookup.GetInt(378744) <> 0)
        End If
    End Sub

End Class
