' Links spans of a loaded document or spreadsheet selection to nodes of the tgv_Taxonomy tree grid
' and stores the captured content on those nodes. A preview button alternates between reloading
' the source into WordEditor and running a find-and-replace pass over the Word interop document
' for the entries in _nodeList. Cell clicks in the tree go through HandleTaxonomyCellClick and
' ConfirmDuplicateTag into ApplyTaxonomyEdit, which bookmarks the selection and routes its text
' through the clipboard and HtmlEditor1. It then writes the text into the node's cells and calls
' WriteTagRecord and OnSaveClick. OnApplyClick later walks those bookmarks again and refreshes the
' linked nodes, with GetNodeFromPath resolving stored dot paths to nodes.
Imports Microsoft.Office.Interop
Imports DevExpress.XtraRichEdit.API.Native
Imports App

Partial Public Class Frm_CstmTaggingWord
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts on the current button caption. With one caption it runs the replace pass over the Word
    ''' interop document. With the other it reloads the editor and switches the caption to the
    ''' first, so the next click performs the replacement. Any exception escaping either branch is
    ''' swallowed after the status display is closed.
    ''' </summary>
    Private Sub OnPreviewClick(sender As Object, e As EventArgs) Handles btn_preview.Click
        Try
            If btn_preview.Text = ManifestDataHolder.GetString2(384823) Then
                ' The document text is captured once before the loop, so the containment test
                ' below checks against the text as it stood before any replacement made in this
                ' pass.
                Dim doctext As String = _wordDocument.Content.Text
                Dim Msg As String = ""
                ' Opens a status display sized to the node count; EndStatus closes it after the
                ' loop or in the outer catch.
                SessionState.BeginStatus(ManifestKeyHolder.GetInt(238904), _nodeList.Count)
                For ElCnt As Integer = 0 To _nodeList.Count - 1

                    Dim NodAbt As Boolean = StringMatcher.Contains(CStr(CallByName(CallByName(_nodeList(ElCnt), ManifestDataHolder.GetString2(49567), CallType.Get, ManifestKeyHolder.GetInt(238924)),
                                                                                    ManifestDataHolder.GetString2(6338), CallType.Get)),
                                                                   ManifestDataHolder.GetString2(386311))

                    SessionState.ToStr(ManifestDataHolder.GetString2(141833), ManifestKeyHolder.GetInt(238932), ManifestKeyHolder.GetInt(238936))

                    ' A node is replaced only when its delimited value already occurs in the
                    ' normalized document text. The value comes from a chain of property reads on
                    ' the node, a member called with two string arguments, and the same delimiter
                    ' string on both sides. A final member is then read from that combined string
                    ' before the test.
                    If StringMatcher.Contains(TextNormalizer.Normalize(doctext),
                                              CStr(CallByName(ManifestDataHolder.GetString2(58819) &
                                                              CallByName(CallByName(CallByName(CallByName(_nodeList(ElCnt), ManifestDataHolder.GetString2(295701), CallType.Get, ManifestKeyHolder.GetInt(238948)),
                                                                                               ManifestDataHolder.GetString2(386356), CallType.Get),
                                                                                    ManifestDataHolder.GetString2(101125), CallType.Get),
                                                                         ManifestDataHolder.GetString2(76585), CallType.Get, ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(59025)) &
                                                              ManifestDataHolder.GetString2(58819),
                                                              ManifestDataHolder.GetString2(99158), CallType.Get))) Then
                        ' A failing Execute for one node is caught here so the loop continues; a
                        ' property read from the node is appended to Msg instead.
                        Try
                            With _wordDocument.Content.Find

                                ' The search text is rebuilt with the same chain and delimiters as
                                ' the containment test, but without the final member read applied
                                ' there.
                                Dim oBefore As Object = ManifestDataHolder.GetString2(58819) &
                                    CallByName(CallByName(CallByName(CallByName(_nodeList(ElCnt), ManifestDataHolder.GetString2(295701), CallType.Get, ManifestKeyHolder.GetInt(238984)),
                                                                     ManifestDataHolder.GetString2(386356), CallType.Get),
                                                          ManifestDataHolder.GetString2(101125), CallType.Get),
                                               ManifestDataHolder.GetString2(76585), CallType.Get, ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(59025)) &
                                    ManifestDataHolder.GetString2(58819)
                                ' Match case and wrap mode come from stored integers; the casts to
                                ' WdFindWrap and WdReplace hand Word its enum values.
                                Dim oMatchCase As Object = ManifestKeyHolder.GetInt(239008) <> 0
                                Dim oWrap As Object = CType(ManifestKeyHolder.GetInt(239012), Word.WdFindWrap)
                                ' The replacement text is read from the node through a property
                                ' taking a stored index.
                                Dim oAfter As Object = CallByName(_nodeList(ElCnt), ManifestDataHolder.GetString2(81721), CallType.Get, ManifestKeyHolder.GetInt(239024))
                                Dim oReplace As Object = CType(ManifestKeyHolder.GetInt(239028), Word.WdReplace)
                                ' Word's Find.Execute takes positional arguments: find text, match
                                ' case, wrap in the eighth position, and replacement text and
                                ' replace mode in the tenth and eleventh. Type.Missing leaves the
                                ' other options at their defaults.
                                .Execute(oBefore, oMatchCase, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing,
                                         oWrap, Type.Missing, oAfter, oReplace, Type.Missing, Type.Missing, Type.Missing, Type.Missing)

                            End With
                        Catch ex As Exception
                            Msg = Msg & CallByName(CallByName(_nodeList(ElCnt), ManifestDataHolder.GetString2(295701), CallType.Get, ManifestKeyHolder.GetInt(239060)),
                                                   ManifestDataHolder.GetString2(386356), CallType.Get)
                        End Try

                    End If

                Next

                ' Failures are collected and shown in one message after the loop rather than one
                ' per node.
                If Msg <> "" Then
                    Dim dr As DialogResult = MessageDisplayer.Show(Msg)
                End If
                SessionState.EndStatus()
            ElseIf btn_preview.Text = ManifestDataHolder.GetString2(386363) Then
                Try
                    ' A load failure is reported and the method returns, so the layout and the
                    ' button text stay as they are.
                    Dim loaded As Boolean = EditorDocumentLoader.LoadDocument(WordEditor, _currentPath)
                    ' The editor's document replaces _document, so later bookmark work in
                    ' OnApplyClick and ApplyTaxonomyEdit uses the freshly loaded content.
                    _document = WordEditor.Document
                    ResetState()
                Catch ex As Exception
                    SessionState.ShowError(ExceptionFormatter.FormatMessage(ex))
                    Exit Sub
                End Try
                ' Layout is updated only after a successful load. The caption is then set to the
                ' one tested by the first branch.
                ToggleSplitter(sender, e)
                PositionButtons(sender, e)
                btn_preview.Text = ManifestDataHolder.GetString2(384823)
            End If

        Catch ex As Exception
            ' Closes the status display if an exception escapes, so it does not stay open; the
            ' exception itself is not reported.
            SessionState.EndStatus()
        End Try
    End Sub

    ''' <summary>
    ''' The handler body is empty, so clicks on btn_Sync have no effect.
    ''' </summary>
    Private Sub OnSyncClick(sender As Object, e As EventArgs) Handles btn_Sync.Click
    End Sub

#Region "Pasting"
    ''' <summary>
    ''' Refreshes tagged bookmarks in _document from their current text when an edit is pending,
    ''' then saves once. A bookmark qualifies when its name is not the excluded one and contains the
    ''' prefix that ApplyTaxonomyEdit uses when it creates bookmarks.
    ''' </summary>
    Private Sub OnApplyClick(sender As Object, e As EventArgs)
        If _hasPendingEdit Then
            Try

                ' The loop only reads bookmarks and never adds or removes them, so the index range
                ' fixed at the start stays valid.
                For i As Integer = 0 To _document.Bookmarks.Count - 1

                    If _document.Bookmarks(i).Name <> ManifestDataHolder.GetString2(386376) Then

                        If CStr(SessionState.Clean(_document.Bookmarks(i).Name)) <> "" And
                            StringMatcher.Contains(CStr(SessionState.Clean(_document.Bookmarks(i).Name)), ManifestDataHolder.GetString2(75992)) Then

                            Dim obj As String = ""
                            ' The filter joins _documentId, the separator and the cleaned bookmark
                            ' name, which is the same key ApplyTaxonomyEdit stores on the node and
                            ' passes to WriteTagRecord. The row is read only when the match count
                            ' exceeds the stored threshold.
                            If _dataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(ManifestDataHolder.GetString2(382739) & _documentId & ManifestDataHolder.GetString2(59025) &
                                                                                             CStr(SessionState.Clean(_document.Bookmarks(i).Name)) & ManifestDataHolder.GetString2(12688)).Length > ManifestKeyHolder.GetInt(239124) Then

                                ' The same Select runs again, and one row at a stored index
                                ' supplies the dot path handed to GetNodeFromPath.
                                obj = CStr(_dataSet.Tables(ManifestDataHolder.GetString2(19827)).Select(ManifestDataHolder.GetString2(382739) & _documentId & ManifestDataHolder.GetString2(59025) &
                                                                                                         CStr(SessionState.Clean(_document.Bookmarks(i).Name)) & ManifestDataHolder.GetString2(12688))(ManifestKeyHolder.GetInt(239152))(ManifestDataHolder.GetString2(135666)))

                                If obj <> "" Then
                                    Dim caStudentNode As AdvancedDataGridView.TreeGridNode = GetNodeFromPath(obj)
                                    If caStudentNode IsNot Nothing Then
                                        Dim ctnt As String = ""
                                        ' Copies the bookmark's range so that the clipboard text
                                        ' can be checked and HtmlEditor1 read next.
                                        BookmarkRangeCopier.CopyRange(_document, _document.Bookmarks(i))

                                        ' An empty clipboard ends the whole method, so later
                                        ' bookmarks are skipped and OnSaveClick is not called.
                                        If CStr(SessionState.Clean(ClipboardReader.GetText())) <> "" Then

                                            HtmlEditorClearer.SetContent(HtmlEditor1, "")
                                            EditorActionRunner.Activate(HtmlEditor1)
                                            ErrorNotifier.Send(ManifestDataHolder.GetString2(386391))

                                            ' One node kind is stored as plain text read from
                                            ' HtmlEditor1; every other kind keeps the editor's
                                            ' HTML source.
                                            If StringMatcher.Contains(TextNormalizer.Normalize(CStr(caStudentNode.Tag(ManifestKeyHolder.GetInt(239172)))),
                                                                      TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132478))) Then
                                                ctnt = CStr(SessionState.Clean(HtmlTextReader.ReadText(HtmlEditor1)))
                                            Else
                                                ctnt = CStr(SessionState.Clean(HtmlSourceReader.ReadSource(HtmlEditor1)))
                                            End If
                                        Else
                                            Exit Sub
                                        End If

                                        ' The node's cell and its stored record are both updated.
                                        ' The record uses the AppSettings.Original number and the
                                        ' same document-and-bookmark key that the lookup above
                                        ' matched.
                                        caStudentNode.Cells(ManifestKeyHolder.GetInt(239176)).Value = ctnt
                                        WriteTagRecord(caStudentNode, ctnt, TextNumberParser.ToNumber(AppSettings.Original),
                                                       _documentId & ManifestDataHolder.GetString2(59025) & _document.Bookmarks(i).Name)
                                    End If
                                End If
                            End If
                        End If
                    End If

                Next i
                ' Any exception in the loop jumps past this save and is reported by the catch
                ' below.
                OnSaveClick(Nothing, Nothing)

            Catch ex As Exception
                ' An error on any bookmark abandons the remaining ones and is reported once.
                SessionState.ShowError(ExceptionFormatter.FormatMessage(ex))
            End Try
        Else
            ' Without a pending edit no bookmark is touched; only a message is shown.
            Dim dr As DialogResult = MessageService.Show(ManifestDataHolder.GetString2(386400), ManifestDataHolder.GetString2(8274))
        End If
    End Sub
#End Region

    ''' <summary>
    ''' This function will return the node from the given path.
    ''' If the Path is invalid it will return nothing
    ''' </summary>
    Public Function GetNodeFromPath(ByVal ActPth As String) As AdvancedDataGridView.TreeGridNode

        ' _indexByPath maps a path string to a dot-separated list of child indices; a path with no
        ' entry yields Nothing and returns at once.
        Dim obj As String = CStr(_indexByPath(ActPth)) ' path
        If obj Is Nothing Then Return Nothing
        Dim ObjSeplstrng As String() = Split(obj, ".")
        Dim caStudentNode As AdvancedDataGridView.TreeGridNode = Nothing
        ' An out-of-range index stops the walk silently and leaves the last node reached; the tag
        ' check below then decides whether it is returned.
        Try
            ' Segments are read from last to first: the last one indexes the root nodes of
            ' tgv_Taxonomy, and each earlier one a child of the node reached so far. For example,
            ' 3.1.0 selects root node 0, then its child 1, then that node's child 3. Empty
            ' segments, as from a trailing dot, are skipped, and Val turns a non-numeric segment
            ' into 0.
            For a = ObjSeplstrng.Length - 1 To 0 Step -1
                If CStr(SessionState.Clean(ObjSeplstrng(a))) <> "" Then
                    If Not caStudentNode Is Nothing Then

                        caStudentNode = caStudentNode.Nodes(CInt(Val(ObjSeplstrng(a))))

                    Else
                        caStudentNode = tgv_Taxonomy.Nodes(CInt(Val(ObjSeplstrng(a))))
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

        ' The resolved node must carry ActPth in its tag entry, so an index list that lands on a
        ' different node returns Nothing.
        If caStudentNode IsNot Nothing AndAlso caStudentNode.Tag(ManifestKeyHolder.GetInt(239220)) = ActPth Then

            Return caStudentNode

        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Has no body; the call after reloading in OnPreviewClick leaves all fields as they are.
    ''' </summary>
    Private Sub ResetState()
    End Sub

#Region "Ceation  Element"
    ''' <summary>
    ''' This function returns the Node from the passed ClmNum in the Elmnt Tbl
    ''' </summary>
    Private Function FindNodeByValue(ByVal ClmNum As Double) As AdvancedDataGridView.TreeGridNode

        'Get the Path of the passed ClmNum
        Dim actPath As String = CStr(_dataSet.Tables(ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(46450) & CStr(ClmNum))(ManifestKeyHolder.GetInt(239228))(ManifestDataHolder.GetString2(21113)))
        ' Unlike GetNodeFromPath, the index list comes from _fieldMap, keyed by the path read from
        ' the selected table row.
        Dim obj As String = CStr(_fieldMap(actPath))  ' path
        If obj Is Nothing Then Return Nothing
        Dim ObjSeplstrng As String() = Split(obj, ".")
        Dim caStudentNode As AdvancedDataGridView.TreeGridNode = Nothing
        ' Uses the same leaf-first walk as GetNodeFromPath, but without a Try, so an out-of-range
        ' segment throws to the caller.
        For a = ObjSeplstrng.Length - 1 To 0 Step -1
            If CStr(SessionState.Clean(ObjSeplstrng(a))) <> "" Then
                If Not caStudentNode Is Nothing Then
                    caStudentNode = caStudentNode.Nodes(CInt(Val(ObjSeplstrng(a))))
                Else
                    caStudentNode = tgv_Taxonomy.Nodes(CInt(Val(ObjSeplstrng(a))))
                End If
            End If
        Next

        'we need to ensure that the returning Node contains the passed ClmNum
        If Val(caStudentNode.Tag(ManifestKeyHolder.GetInt(239268))) = ClmNum Then

            Return caStudentNode

        End If

        Return Nothing

    End Function
#End Region

    ''' <summary>
    ''' Decides whether the tag may be applied to the current node. The result is one of several
    ''' stored integer flags compared with zero, returned for a name already in the table, for a
    ''' sibling conflict, for the normal case or after an error.
    ''' </summary>
    Private Function ConfirmDuplicateTag(ByVal tagName As String) As Boolean
        Try
            ' The tag name is normalized and converted before being placed into the filter
            ' expression; more rows than the stored threshold ends the check at once.
            If _dataSet.Tables(ManifestDataHolder.GetString2(361077)).Select(ManifestDataHolder.GetString2(361088) & SessionState.ToStr(TextConverter.Normalize(tagName)) &
                                                                              ManifestDataHolder.GetString2(386538)).Length > ManifestKeyHolder.GetInt(239272) Then
                Return ManifestKeyHolder.GetInt(239276) <> 0
            End If

            If StringMatcher.Contains(TextNormalizer.Normalize(CStr(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(239288)))),
                                      TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(386597))) Then
                ' The current node is itself one of the parent's children, so it is visited in
                ' this loop too. A message is shown only when a matching child's content cell is
                ' non-empty.
                For Each node As AdvancedDataGridView.TreeGridNode In tgv_Taxonomy.CurrentNode.Parent.Nodes
                    If node.Cells(ManifestKeyHolder.GetInt(239292)).Value = tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(239296)).Value Then
                        If CStr(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(239304)).Value)) <> "" Then
                            Dim dr As DialogResult = MessageDisplayer.Show(ManifestDataHolder.GetString2(386817) & CStr(node.Cells(ManifestKeyHolder.GetInt(239312)).Value) &
                                                                           ManifestDataHolder.GetString2(3022))
                            Return ManifestKeyHolder.GetInt(239316) <> 0
                        End If
                    End If
                Next
            End If

            ' Reached when neither check found a conflict.
            Return ManifestKeyHolder.GetInt(239320) <> 0
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(386894) & ExceptionFormatter.FormatMessage(ex))
            Return ManifestKeyHolder.GetInt(239324) <> 0
        End Try
    End Function

    ''' <summary>
    ''' Runs on a cell click in the tree. After the kind and duplicate checks it applies the
    ''' selection to the current node, asking first when the target cell already holds a value. Or
    ''' does not short-circuit, so all five kind tests are evaluated on every click.
    ''' </summary>
    Private Sub HandleTaxonomyCellClick(sender As Object, e As DataGridViewCellEventArgs)
        ' AndAlso short-circuits, so ConfirmDuplicateTag runs, and can show its message, only
        ' when one of the kind checks matches.
        If (StringMatcher.Contains(TextNormalizer.Normalize(CStr(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(239336)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132478))) Or
            StringMatcher.Contains(TextNormalizer.Normalize(CStr(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(239348)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(129496))) Or
            StringMatcher.Contains(TextNormalizer.Normalize(CStr(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(239360)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(386971))) Or
            StringMatcher.Contains(TextNormalizer.Normalize(CStr(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(239372)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(386992))) Or
            StringMatcher.Contains(TextNormalizer.Normalize(CStr(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(239384)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(129509)))) AndAlso
            ConfirmDuplicateTag(CStr(Val(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(239396))))) Then

            Dim cellIndex As Integer = ManifestKeyHolder.GetInt(239400)
            ' The current cell's index picks which of two cells is checked; ApplyTaxonomyEdit
            ' branches on the same index again when it writes.
            If RowIndexer.GetIndex(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(239404) Then
                cellIndex = ManifestKeyHolder.GetInt(239408)
            Else
                cellIndex = ManifestKeyHolder.GetInt(239412)
            End If

            If CStr(SessionState.Clean(tgv_Taxonomy.CurrentNode.Cells(cellIndex).Value)) <> "" Then
                ' Overwriting an existing value needs the dialog result to equal the stored
                ' constant; any other answer leaves the node untouched.
                If MessageBoxPresenter.Show(ManifestDataHolder.GetString2(387011), CStr(tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(239420)).Value),
                                            ManifestKeyHolder.GetInt(239424), ManifestKeyHolder.GetInt(239428)) = ManifestKeyHolder.GetInt(239432) Then
                    ApplyTaxonomyEdit()
                End If
            Else
                ApplyTaxonomyEdit()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Captures the current selection and stores it on the current tree node with a key that ties
    ''' the node to its source location. The selection comes from the Word editor while an edit is
    ''' pending, and from the spreadsheet view otherwise.
    ''' </summary>
    Private Sub ApplyTaxonomyEdit()
        ' A combo index equal to the stored value shows a message and stops before anything is
        ' bookmarked or copied.
        If ComboSelectedIndexReader.GetSelectedIndex(cmb_Name) = ManifestKeyHolder.GetInt(239436) Then
            Dim dr As DialogResult = MessageBoxPresenter.Show(ManifestDataHolder.GetString2(387106), ManifestDataHolder.GetString2(75272),
                                                              ManifestKeyHolder.GetInt(239440), ManifestKeyHolder.GetInt(239444))
            Exit Sub
        End If

        ' True when the node's default cell back colour equals the blank colour value.
        Dim nodeMatches As Boolean = ObjectEqualityChecker.Compare(StyleBackColorReader.Convert(DefaultCellStyleReader.GetDefaultCellStyle(tgv_Taxonomy.CurrentNode)), BlankColorProvider.GetValue())
        Dim hasRows As Boolean = HasMatchingRows(CInt(Val(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(239456)))))

        ' And binds tighter than Or, and = tighter than And, so this reads Not (nodeMatches Or
        ' (hasRows And (kindFlag = constant))), where kindFlag is 1 or 0. With hasRows True and
        ' the flag equal to the constant, the inner expression is True and nothing is applied,
        ' whatever nodeMatches is.
        If Not (nodeMatches Or hasRows And
                If(StringMatcher.Contains(TextNormalizer.Normalize(CStr(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(239468)))),
                                          TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(386971))), 1, 0) = ManifestKeyHolder.GetInt(239472)) Then

            If _hasPendingEdit Then
                Try
                    ' The node's existing bookmarks are cleared before a new bookmark covers the
                    ' current selection. Its name joins the prefix that OnApplyClick filters on
                    ' with the node's tag value.
                    RemoveNodeBookmarks(tgv_Taxonomy.CurrentNode)
                    Dim tagBookmark As Bookmark = _document.Bookmarks.Create(DocumentSelectionReader.GetRange(_document),
                                                                             ManifestDataHolder.GetString2(75992) & CStr(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(239484))))
                    Dim content As String = ""
                    ' The copy is followed by a wait and an event pump so the clipboard holds the
                    ' copied text before it is read.
                    EditorCommandInvoker.Copy(WordEditor)
                    ThreadSleepHelper.Wait(ManifestKeyHolder.GetInt(239488))
                    PendingEventsProcessor.Run()

                    ' The bookmark already exists at this point. An empty clipboard exits without
                    ' updating the node or saving, but the bookmark stays in the document.
                    If CStr(SessionState.Clean(ClipboardReader.GetText())) <> "" Then
                        HtmlEditorClearer.SetContent(HtmlEditor1, "")
                        EditorActionRunner.Activate(HtmlEditor1)
                        ErrorNotifier.Send(ManifestDataHolder.GetString2(386391))

                        ' This Word branch tests a different kind key than the spreadsheet branch
                        ' and OnApplyClick. For matching nodes, the HTML source is passed through
                        ' NumberConverter.Format and written back to HtmlEditor1; other nodes take
                        ' plain text.
                        If StringMatcher.Contains(TextNormalizer.Normalize(CStr(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(239504)))),
                                                  TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(129509))) Then
                            content = CStr(NumberConverter.Format(CStr(SessionState.Clean(HtmlSourceReader.ReadSource(HtmlEditor1)))))
                            EditorHtmlSetter.SetSource(HtmlEditor1, content)
                        Else
                            content = CStr(SessionState.Clean(HtmlTextReader.ReadText(HtmlEditor1)))
                        End If
                    Else
                        Exit Sub
                    End If

                    ' The current cell's index selects the target cell and whether the record uses
                    ' the AppSettings.Current or the AppSettings.Original number. Both paths store
                    ' the key of _documentId, separator and bookmark name, which OnApplyClick
                    ' later looks up.
                    If RowIndexer.GetIndex(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(239508) Then
                        tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(239512)).Value = content
                        tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(239524)) = _documentId & ManifestDataHolder.GetString2(59025) & tagBookmark.Name
                        WriteTagRecord(tgv_Taxonomy.CurrentNode, content, TextNumberParser.ToNumber(AppSettings.Current),
                                       _documentId & ManifestDataHolder.GetString2(59025) & tagBookmark.Name)
                        OnSaveClick(Nothing, EventArgs.Empty)
                    Else
                        tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(239540)).Value = content
                        tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(239552)) = _documentId & ManifestDataHolder.GetString2(59025) & tagBookmark.Name
                        WriteTagRecord(tgv_Taxonomy.CurrentNode, content, TextNumberParser.ToNumber(AppSettings.Original),
                                       _documentId & ManifestDataHolder.GetString2(59025) & tagBookmark.Name)
                        OnSaveClick(Nothing, EventArgs.Empty)
                    End If
                Catch ex As Exception
                    SessionState.ShowError(ExceptionFormatter.FormatMessage(ex))
                End Try
            Else
                ' Without a pending edit the source is the spreadsheet. The key joins _documentId,
                ' the separator, the sheet index plus a stored offset, a second separator and the
                ' text of the current column reference.
                Dim tagKey As String = _documentId & ManifestDataHolder.GetString2(59025) &
                    (SheetIndexReader.GetIndex(SpreadsheetPartReader.GetCell(SpreadsheetView)) + ManifestKeyHolder.GetInt(239584)) &
                    ManifestDataHolder.GetString2(285665) & RangeReferenceFormatter.GetText(SpreadsheetCursorReader.GetColumn(SpreadsheetView))
                Dim content As String = ""
                ' Uses the same copy, wait and event pump as the Word branch, but no bookmark is
                ' created here.
                SelectionCopier.Copy(ViewSelectionReader.GetSelection(SpreadsheetView))
                ThreadSleepHelper.Wait(ManifestKeyHolder.GetInt(239596))
                PendingEventsProcessor.Run()

                ' An empty clipboard simply falls through, leaving the node and the records as
                ' they were.
                If CStr(SessionState.Clean(ClipboardReader.GetText())) <> "" Then
                    HtmlEditorClearer.SetContent(HtmlEditor1, "")
                    EditorActionRunner.Activate(HtmlEditor1)
                    ErrorNotifier.Send(ManifestDataHolder.GetString2(386391))

                    ' Uses the same kind test as OnApplyClick: that kind is stored as plain text,
                    ' and the others as HTML source without number formatting.
                    If StringMatcher.Contains(TextNormalizer.Normalize(CStr(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(239612)))),
                                              TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(132478))) Then
                        content = CStr(SessionState.Clean(HtmlTextReader.ReadText(HtmlEditor1)))
                    Else
                        content = CStr(SessionState.Clean(HtmlSourceReader.ReadSource(HtmlEditor1)))
                    End If

                    ' Follows the same Current/Original split as the Word branch, with the
                    ' location key in place of a bookmark name.
                    If RowIndexer.GetIndex(TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = ManifestKeyHolder.GetInt(239616) Then
                        tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(239620)).Value = content
                        tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(239632)) = tagKey
                        WriteTagRecord(tgv_Taxonomy.CurrentNode, content, TextNumberParser.ToNumber(AppSettings.Current), tagKey)
                        OnSaveClick(Nothing, EventArgs.Empty)
                    Else
                        tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(239648)).Value = content
                        tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(239660)) = tagKey
                        WriteTagRecord(tgv_Taxonomy.CurrentNode, content, TextNumberParser.ToNumber(AppSettings.Original), tagKey)
                        OnSaveClick(Nothing, EventArgs.Empty)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The node argument is not read; each call returns the same stored string.
    ''' </summary>
    Private Function GetNodeCaption(ByVal NODT As AdvancedDataGridView.TreeGridNode) As String

        Dim ELLS As String = ManifestDataHolder.GetString2(387205)
        Return ELLS

    End Function

End Class
