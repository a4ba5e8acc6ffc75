' Text is copied out of Word bookmarks or spreadsheet selections into nodes of the tgv_Taxonomy
' tree grid, and each value is saved through _remoteServer. A cell event runs FindNodeByKey, which
' calls CopySelectedContent. CopySelectedContent copies the selection to the clipboard and reads
' the resulting text back out of HtmlEditor1. It then writes the text into the current node and
' calls SaveNodeRecord. SaveNodeRecord runs three commands and then LoadRevisionData, which
' replaces the revision table in _dataSet that SyncBookmarks later queries to match bookmarks back
' to nodes through FindNodeByCode. _autoExpand picks the Word path or the spreadsheet path, and
' _selectedIndex is the first part of every stored bookmark reference.
Imports System.Data.OleDb

Partial Public Class Frm_WordRev
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Re-reads every matching Word bookmark into its tree node, then saves the document once at
    ''' the end. It runs only when _autoExpand is set. Any exception ends the pass without a
    ''' message, so later bookmarks and the final save are skipped.
    ''' </summary>
    Private Sub SyncBookmarks(ByVal sender As Object, ByVal e As System.EventArgs)
        If _autoExpand Then

            Try

                ' The loop runs up to and including Bookmarks.Count. The count is read again on
                ' each pass, so bookmarks stay addressable by the same index while the loop runs.
                For index As Integer = AppHelpers.EnumLookup.GetInt(468560) To WordControl.document.Bookmarks.Count
                    ' A bookmark is a candidate only if its name contains the same string that
                    ' CopySelectedContent puts in front of the node key when it creates bookmarks.
                    ' Because And is used rather than AndAlso, both Name reads always run.
                    If WordControl.document.Bookmarks.Item(index).Name <> "" And WordControl.document.Bookmarks.Item(index).Name.Contains(AppHelpers.ManifestDataHolder.GetString2(75992)) Then
                        Dim tableId As String = ""
                        ' The filter joins _selectedIndex, the separator string and the bookmark
                        ' name, which is the same reference format that SaveNodeRecord stores.
                        ' Example: with _selectedIndex 3 and bookmark B, it searches for "3", then
                        ' the separator, then B. The same Select is built a second time on the
                        ' next line to read the id column from the chosen row.
                        If _dataSet.Tables(AppHelpers.ManifestDataHolder.GetString2(19827)).Select(AppHelpers.ManifestDataHolder.GetString2(382739) & CStr(_selectedIndex) & AppHelpers.ManifestDataHolder.GetString2(59025) & WordControl.document.Bookmarks.Item(index).Name & AppHelpers.ManifestDataHolder.GetString2(12688)).Length > AppHelpers.EnumLookup.GetInt(468596) Then
                            tableId = CStr(_dataSet.Tables(AppHelpers.ManifestDataHolder.GetString2(19827)).Select(AppHelpers.ManifestDataHolder.GetString2(382739) & CStr(_selectedIndex) & AppHelpers.ManifestDataHolder.GetString2(59025) & WordControl.document.Bookmarks.Item(index).Name & AppHelpers.ManifestDataHolder.GetString2(12688))(AppHelpers.EnumLookup.GetInt(468624))(AppHelpers.ManifestDataHolder.GetString2(135666)))
                            If tableId <> "" Then

                                ' FindNodeByCode returns Nothing if the stored path is missing,
                                ' cannot be walked, or leads to a node whose code differs. In any
                                ' of those cases this bookmark is skipped.
                                Dim targetNode As AdvancedDataGridView.TreeGridNode = FindNodeByCode(tableId)
                                If targetNode IsNot Nothing Then
                                    Dim content As String = ""
                                    ' The bookmark text reaches the editor only through the system
                                    ' clipboard, so anything already on the clipboard is
                                    ' overwritten here.
                                    WordControl.document.Bookmarks.Item(index).Range.Copy()
                                    ' If the clipboard is empty, Exit Sub leaves the whole method.
                                    ' Any remaining bookmarks are not processed and
                                    ' SaveDocumentToServer is not called.
                                    If CStr(AppHelpers.ClipboardReader.GetData()) <> "" Then

                                        AppHelpers.HtmlEditorClearer.SetHtml(HtmlEditor1, "")

                                        AppHelpers.EditorActionRunner.Prepare(HtmlEditor1)

                                        AppHelpers.ErrorNotifier.Send(AppHelpers.ManifestDataHolder.GetString2(386391))

                                        ' The node's key is normalized and checked for a fixed
                                        ' marker. This picks between the editor's HTML text reader
                                        ' and its source reader for the stored content.
                                        If AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.NodeAccessor.GetCells(targetNode)(AppHelpers.EnumLookup.GetInt(468644)))).Contains(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132478))) Then
                                            content = CStr(AppHelpers.HtmlTextReader.ReadHtml(HtmlEditor1))
                                        Else
                                            content = CStr(AppHelpers.HtmlSourceReader.ReadSource(HtmlEditor1))
                                        End If
                                    Else
                                        Exit Sub
                                    End If
                                    targetNode.Cells(AppHelpers.EnumLookup.GetInt(468648)).Value = content
                                    ' Values refreshed by a sync are always saved with
                                    ' AppSettings.Original as the decimals argument. The reference
                                    ' passed here is rebuilt in the same format used in the Select
                                    ' above.
                                    SaveNodeRecord(targetNode, content, CDbl(AppHelpers.AppSettings.Original), CStr(_selectedIndex) & AppHelpers.ManifestDataHolder.GetString2(59025) & WordControl.document.Bookmarks.Item(index).Name)

                                End If
                            End If
                        End If
                    End If
                Next
                ' Runs once after the loop, and only if every bookmark was processed without an
                ' early exit.
                SaveDocumentToServer(Nothing, Nothing)

            Catch ex As Exception
            End Try

        Else
            MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(386400), AppHelpers.ManifestDataHolder.GetString2(8274))
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the route to a tree node from a stored path string. NodeIndex maps each code to
    ''' that path. The method returns the node only if it still carries the same code.
    ''' </summary>
    Private Function FindNodeByCode(ByVal code As String) As AdvancedDataGridView.TreeGridNode
        Dim path As String = CStr(NodeIndex(code))
        If path Is Nothing Then Return Nothing
        ' Each piece between separators is a child index. Empty pieces, such as the one a trailing
        ' separator produces, are skipped inside the loop.
        Dim strarv As String() = path.Split(ChrW(AppHelpers.EnumLookup.GetInt(468664)))

        Dim _tempTreeNode As AdvancedDataGridView.TreeGridNode = Nothing

        Try

            ' The walk goes backward through the pieces. The first non-empty piece it reads picks
            ' a top-level row, and each later piece picks a child of the node found so far.
            ' Example: if the walk reads 5, then 0, then 2, the result is child 2 of child 0 of
            ' top-level row 5.
            For Value As Integer = strarv.Length - AppHelpers.EnumLookup.GetInt(468668) To AppHelpers.EnumLookup.GetInt(468680) Step -1

                If CStr(strarv(Value)) <> "" Then
                    If _tempTreeNode IsNot Nothing Then

                        _tempTreeNode = _tempTreeNode.Nodes(CInt(CDbl(strarv(Value))))

                    Else

                        _tempTreeNode = tgv_Taxonomy.Nodes(CInt(CDbl(strarv(Value))))

                    End If
                End If

            Next
        Catch ex As Exception
            ' A non-numeric piece or an index past the end of a Nodes collection lands here, so a
            ' path left over from an older tree shape gives Nothing instead of an error.
            Return Nothing
        End Try

        ' The final check guards against paths that still resolve after the tree has changed but
        ' now point at a different node.
        If AppHelpers.NodeAccessor.GetCells(_tempTreeNode)(AppHelpers.EnumLookup.GetInt(468692)) = code Then

            Return _tempTreeNode

        End If


        Return Nothing

    End Function


    ''' <summary>
    ''' Does the same walk as FindNodeByCode, but first turns a detail id into an element id through
    ''' a _dataSet table and reads the path from _nodePaths. There is no Try here. A detail id with
    ''' no matching row, or a path that cannot be walked, throws to the caller.
    ''' </summary>
    Private Function FindNodeByIndex(ByVal detailId As Double) As AdvancedDataGridView.TreeGridNode
        ' Select returns an array of rows, and indexing it throws when the filter matches nothing.
        ' The column read here has the same name as one of the columns BuildTaxonomyTable creates.
        Dim elementId As String = CStr(_dataSet.Tables(AppHelpers.ManifestDataHolder.GetString2(26277)).Select(AppHelpers.ManifestDataHolder.GetString2(46450) & CStr(detailId))(AppHelpers.EnumLookup.GetInt(468700))(AppHelpers.ManifestDataHolder.GetString2(21113)))
        Dim path As String = CStr(_nodePaths(elementId))
        If path Is Nothing Then Return Nothing
        Dim strarv As String() = path.Split(ChrW(AppHelpers.EnumLookup.GetInt(468712)))

        Dim _tempTreeNode As AdvancedDataGridView.TreeGridNode = Nothing

        ' Pieces are walked in the same backward order as in FindNodeByCode, so both methods
        ' expect one path layout.
        For Value As Integer = strarv.Length - AppHelpers.EnumLookup.GetInt(468716) To AppHelpers.EnumLookup.GetInt(468728) Step -1

            If CStr(strarv(Value)) <> "" Then
                If _tempTreeNode IsNot Nothing Then
                    _tempTreeNode = _tempTreeNode.Nodes(CInt(CDbl(strarv(Value))))
                Else
                    _tempTreeNode = tgv_Taxonomy.Nodes(CInt(CDbl(strarv(Value))))
                End If
            End If

        Next

        ' The match is numeric: the cell is converted with CDbl before it is compared with
        ' detailId.
        If CDbl(AppHelpers.NodeAccessor.GetCells(_tempTreeNode)(AppHelpers.EnumLookup.GetInt(468740))) = detailId Then
            Return _tempTreeNode
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Cell event handler. Copying only starts when the current node's normalized key contains one
    ''' of three markers, and all three are normalized the same way.
    ''' </summary>
    Private Sub FindNodeByKey(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

        Try


            ' Or is used rather than OrElse, so all three cell reads and normalizations run every
            ' time. A failure in any of them is swallowed by the Catch below.
            If AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(468752)))).Contains(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132478))) Or AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(468764)))).Contains(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(129496))) Or AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(468776)))).Contains(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(386971))) Then


                CopySelectedContent()


                ' Passes a new event args object with the original row and column to refresh the
                ' detail panel once the copy has been saved.
                RefreshDetailPanel(sender, New DataGridViewCellEventArgs(e.RowIndex, e.ColumnIndex))

            End If

        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Takes the current Word selection or spreadsheet selection and stores its text on the current
    ''' tree node. Which one is used depends on _autoExpand. Both paths copy through the clipboard,
    ''' read the text back from HtmlEditor1, write it to a node cell, save it with SaveNodeRecord
    ''' and then save the document.
    ''' </summary>
    Private Sub CopySelectedContent()
        If _autoExpand = True Then


            Try


                Dim oBokmark As Word.Bookmark
                Dim strText As String

                ' CollectBookmarkNodes runs before the new bookmark is added.
                CollectBookmarkNodes(tgv_Taxonomy.CurrentNode)
                ' The bookmark name is the prefix string that SyncBookmarks looks for, followed by
                ' the node key. Adding a bookmark with a name that already exists gives the new
                ' selection that name.
                oBokmark = WordControl.document.Application.Selection.Bookmarks.Add(AppHelpers.ManifestDataHolder.GetString2(75992) & AppHelpers.KeyConverter.ToKey(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(468788))), WordControl.document.Application.Selection.Range)

                strText = ""
                oBokmark.Range.Copy()
                ' The clipboard is read only after this pause and one pass over pending events.
                AppHelpers.ThreadSleepHelper.Pause(AppHelpers.EnumLookup.GetInt(468792))
                AppHelpers.PendingEventsProcessor.Process()

                ' An empty clipboard ends the method here, before any cell is changed or anything
                ' is saved.
                If CStr(AppHelpers.ClipboardReader.GetData()) <> "" Then

                    AppHelpers.HtmlEditorClearer.SetHtml(HtmlEditor1, "")

                    AppHelpers.EditorActionRunner.Prepare(HtmlEditor1)

                    AppHelpers.ErrorNotifier.Send(AppHelpers.ManifestDataHolder.GetString2(386391))

                    If AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(468808)))).Contains(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132478))) Then
                        strText = CStr(AppHelpers.HtmlTextReader.ReadHtml(HtmlEditor1))
                    Else
                        strText = CStr(AppHelpers.HtmlTextReader.ReadHtml(HtmlEditor1))
                    End If
                Else
                    Exit Sub
                End If


                ' The row index of the grid's current cell decides which column receives the text
                ' and which AppSettings value becomes the decimals argument. When it equals the
                ' looked-up value, AppSettings.Current is used; otherwise AppSettings.Original is
                ' used.
                If AppHelpers.RowIndexer.GetIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(468812) Then
                    tgv_Taxonomy.CurrentNode.Cells(AppHelpers.EnumLookup.GetInt(468816)).Value = strText
                    ' The stored reference is _selectedIndex, the separator and the bookmark name.
                    ' SyncBookmarks later filters the revision table by this same reference.
                    AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(468828)) = CStr(_selectedIndex) & AppHelpers.ManifestDataHolder.GetString2(59025) & oBokmark.Name
                    SaveNodeRecord(tgv_Taxonomy.CurrentNode, strText, CDbl(AppHelpers.AppSettings.Current), CStr(_selectedIndex) & AppHelpers.ManifestDataHolder.GetString2(59025) & oBokmark.Name)
                    SaveDocumentToServer(Nothing, New EventArgs)
                Else
                    tgv_Taxonomy.CurrentNode.Cells(AppHelpers.EnumLookup.GetInt(468844)).Value = strText
                    AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(468856)) = CStr(_selectedIndex) & AppHelpers.ManifestDataHolder.GetString2(59025) & oBokmark.Name
                    SaveNodeRecord(tgv_Taxonomy.CurrentNode, strText, CDbl(AppHelpers.AppSettings.Original), CStr(_selectedIndex) & AppHelpers.ManifestDataHolder.GetString2(59025) & oBokmark.Name)
                    SaveDocumentToServer(Nothing, New EventArgs)
                End If


            Catch ex As Exception
                ' Unlike SyncBookmarks, errors on the Word path are shown to the user.
                MessageBox.Show(ex.Message)
            End Try

        Else

            ' Spreadsheet path. It has no Try, so errors from the spreadsheet or clipboard calls
            ' go up to FindNodeByKey, which swallows them.
            Dim ColVal As String
            Dim strText As String

            ' The reference is _selectedIndex, the separator, the worksheet index, a second
            ' separator and the selection's address in the requested reference style. This takes
            ' the place of a bookmark name on this path.
            ColVal = CStr(_selectedIndex) & AppHelpers.ManifestDataHolder.GetString2(59025) & CStr(AppHelpers.SheetColumnCount.GetIndex(AppHelpers.SheetAccessor.GetWorksheet(Spreadsheet))) & AppHelpers.ManifestDataHolder.GetString2(285665) & AppHelpers.RangeAddressReader.GetAddress(AppHelpers.SpreadsheetSelectionReader.GetSelection(Spreadsheet), System.Reflection.Missing.Value, System.Reflection.Missing.Value, CType(AppHelpers.EnumLookup.GetInt(468896), OWC11.XlReferenceStyle), System.Reflection.Missing.Value, System.Reflection.Missing.Value)

            strText = ""

            ' As on the Word path, there is a pause and a pending-events pass between copying the
            ' range and reading the clipboard.
            AppHelpers.RangeCopier.CopyRange(AppHelpers.SpreadsheetSelectionReader.GetSelection(Spreadsheet), System.Reflection.Missing.Value)
            AppHelpers.ThreadSleepHelper.Pause(AppHelpers.EnumLookup.GetInt(468900))
            AppHelpers.PendingEventsProcessor.Process()

            If CStr(AppHelpers.ClipboardReader.GetData()) <> "" Then

                AppHelpers.HtmlEditorClearer.SetHtml(HtmlEditor1, "")
                AppHelpers.EditorActionRunner.Prepare(HtmlEditor1)
                AppHelpers.ErrorNotifier.Send(AppHelpers.ManifestDataHolder.GetString2(386391))
                If AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(468916)))).Contains(AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(132478))) Then
                    strText = CStr(AppHelpers.HtmlTextReader.ReadHtml(HtmlEditor1))
                Else
                    strText = CStr(AppHelpers.HtmlTextReader.ReadHtml(HtmlEditor1))
                End If


                ' Uses the same row-index rule as the Word path to choose the target column and
                ' the Current or Original decimals value.
                If AppHelpers.RowIndexer.GetIndex(AppHelpers.TreeGridCellReader.GetCurrentCell(tgv_Taxonomy)) = AppHelpers.EnumLookup.GetInt(468920) Then
                    tgv_Taxonomy.CurrentNode.Cells(AppHelpers.EnumLookup.GetInt(468924)).Value = strText
                    AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(468936)) = ColVal
                    SaveNodeRecord(tgv_Taxonomy.CurrentNode, strText, CDbl(AppHelpers.AppSettings.Current), ColVal)
                    SaveDocumentToServer(Nothing, New EventArgs)
                Else
                    tgv_Taxonomy.CurrentNode.Cells(AppHelpers.EnumLookup.GetInt(468952)).Value = strText
                    AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(468964)) = ColVal
                    SaveNodeRecord(tgv_Taxonomy.CurrentNode, strText, CDbl(AppHelpers.AppSettings.Original), ColVal)
                    SaveDocumentToServer(Nothing, New EventArgs)
                End If

            End If

        End If

    End Sub

#Region "Decree"
    ''' <summary>
    ''' Climbs from DTN toward the root until the node's parent carries the same cell value as a
    ''' fixed top-level row. It then returns the text in the column found by name on the next lines,
    ''' taken from the node just below that parent.
    ''' </summary>
    Private Function FindAncestorTitle(ByVal DTN As AdvancedDataGridView.TreeGridNode) As String

        Dim _PNode As AdvancedDataGridView.TreeGridNode = DTN

        Dim intval As Integer = AppHelpers.EnumLookup.GetInt(468980)
        ' Overwrites the initial value with the index of the named column. BuildTaxonomyTable
        ' creates a column with this same name.
        intval = tgv_Taxonomy.Columns(AppHelpers.ManifestDataHolder.GetString2(27604)).Index
        Do
            Try


                ' The comparison is late-bound on two Object cell values, so values of different
                ' types may still compare as equal after conversion.
                If _PNode.Parent.Cells(AppHelpers.EnumLookup.GetInt(468984)).Value = tgv_Taxonomy.Nodes(AppHelpers.EnumLookup.GetInt(468988)).Cells(AppHelpers.EnumLookup.GetInt(468992)).Value Then

                    Return CStr(_PNode.Cells(intval).Value)

                Else
                    _PNode = _PNode.Parent


                End If

            Catch ex As Exception
                ' Any exception during the climb, such as reading a Parent that is not there, ends
                ' the loop and returns an empty string.
                Return ""
            End Try
        Loop
    End Function


    ''' <summary>
    ''' Persists one node value. It runs two statements built by string concatenation from a node
    ''' cell and decimalsValue, then a parameterized statement, then reloads the revision table.
    ''' Each failure check shows AppSettings.ConnectionStatus, and any exception is swallowed.
    ''' </summary>
    Private Sub SaveNodeRecord(ByVal DTN As AdvancedDataGridView.TreeGridNode, ByVal strValue As String, ByVal decimalsValue As Double, ByVal strbkmark As String)
        Try


            Dim strTableID As String = CStr(DTN.Cells(AppHelpers.EnumLookup.GetInt(469000)).Value)

            Dim DBCommand As OleDbCommand
            DBCommand = New OleDbCommand

            ' The node cell and the decimals value are joined straight into the SQL text.
            ' decimalsValue is formatted with CStr, so the result follows the current culture's
            ' number format.
            DBCommand.CommandText = AppHelpers.ManifestDataHolder.GetString2(387256) & CStr(AppHelpers.NodeAccessor.GetCells(DTN)(AppHelpers.EnumLookup.GetInt(469012))) & AppHelpers.ManifestDataHolder.GetString2(37681) & CStr(decimalsValue)

            ' The connection is initialised again before each of the three executions.
            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(469016))

            ' Success needs two things: the execute result must compare equal to the looked-up
            ' value, and ConnectionStatus must be empty. If either fails, the status text is shown
            ' and the method carries on to the next statement anyway.
            If Not AppHelpers.BoolConverter2.IsTrue(AppHelpers.BoolConverter.Combine(AppHelpers.OperatorEqualityComparer.Compare(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.Wrap(DBCommand), AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(469020), False), AppHelpers.AppSettings.ConnectionStatus = "")) Then
                MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
            End If

            DBCommand.CommandText = AppHelpers.ManifestDataHolder.GetString2(387384) & CStr(AppHelpers.NodeAccessor.GetCells(DTN)(AppHelpers.EnumLookup.GetInt(469044))) & AppHelpers.ManifestDataHolder.GetString2(37681) & CStr(decimalsValue)

            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(469048))

            If Not AppHelpers.BoolConverter2.IsTrue(AppHelpers.BoolConverter.Combine(AppHelpers.OperatorEqualityComparer.Compare(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.Wrap(DBCommand), AppHelpers.AppSettings.ConnectionStatus, Nothing), AppHelpers.EnumLookup.GetInt(469052), False), AppHelpers.AppSettings.ConnectionStatus = "")) Then
                MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
            End If

            ' The third statement reuses the same OleDbCommand object with new text and
            ' parameters.
            DBCommand.CommandText = AppHelpers.ManifestDataHolder.GetString2(469248)

            ' OleDb binds parameters by position, not by name, for text commands. These four Add
            ' calls must stay in the same order as the placeholders in the command text.
            DBCommand.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(329971), strbkmark)
            DBCommand.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(37901), AppHelpers.NodeAccessor.GetCells(DTN)(AppHelpers.EnumLookup.GetInt(469076)))
            DBCommand.Parameters.AddWithValue(AppHelpers.ManifestDataHolder.GetString2(37926), strValue)
            ' The decimals value is added with an explicit OleDbType instead of AddWithValue, so
            ' its database type does not depend on the Double.
            DBCommand.Parameters.Add(AppHelpers.ManifestDataHolder.GetString2(37937), CType(AppHelpers.EnumLookup.GetInt(469080), OleDbType)).Value = decimalsValue

            _remoteServer.InitialiseConn(AppHelpers.AppSettings.Connection, AppHelpers.AppSettings.ConnectionString & AppHelpers.AppSettings.SourcePath, AppHelpers.AppPaths2.GetPath(), AppHelpers.EnumLookup.GetInt(469084))

            If Not AppHelpers.ResultChecker.Check(_remoteServer.ExecuteNonQueryNew(AppHelpers.AppSettings.Connection, AppHelpers.CommandTextReader.Wrap(DBCommand), AppHelpers.AppSettings.ConnectionStatus, AppHelpers.SessionState.GetPayload(DBCommand)), AppHelpers.EnumLookup.GetInt(469088), False) Then
                MessageBox.Show(AppHelpers.AppSettings.ConnectionStatus)
            End If
            Dim ocon As OleDbConnection = Nothing

            ' Reloads the revision table so that the next SyncBookmarks Select sees the rows just
            ' written.
            LoadRevisionData(ocon)

        Catch Ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the revision table in _dataSet with a freshly queried copy under the same table
    ''' name. The oCom argument is not read.
    ''' </summary>
    Private Sub LoadRevisionData(Optional ByRef oCom As OleDbConnection = Nothing)

        Dim ds As DataTable = New DataTable

        _remoteServer.GetDataTable(AppHelpers.AppSettings.Connection, AppHelpers.ManifestDataHolder.GetString2(218339), AppHelpers.AppSettings.ConnectionStatus, ds, AppHelpers.ManifestDataHolder.GetString2(19827))

        ' DataTableCollection.Remove throws if no table has this name, so the revision table must
        ' already be in _dataSet before the first reload.
        _dataSet.Tables.Remove(AppHelpers.ManifestDataHolder.GetString2(19827))

        ' The new table is added after the old one is removed, which keeps exactly one table with
        ' this name in _dataSet.
        _dataSet.Tables.Add(ds)

        AppHelpers.TableCleaner.Clean(_dataSet)

    End Sub

    ''' <summary>
    ''' Resets RowCounter and replaces _resultTable with an empty table of thirteen columns. Their
    ''' names match keys used elsewhere on this form: the id column read in SyncBookmarks, the
    ''' element column read in FindNodeByIndex and the title column read in FindAncestorTitle.
    ''' </summary>
    Private Sub BuildTaxonomyTable()

        RowCounter = AppHelpers.EnumLookup.GetInt(469096)
        _resultTable = New DataTable

        ' Each column's type comes from Type.GetType on one of two type-name strings. The first
        ' four columns use one type name, the last eight except one use the other, and the
        ' second-to-last column uses the first type name again.
        Dim dcDocFld As DataColumn = _resultTable.Columns.Add(AppHelpers.ManifestDataHolder.GetString2(26016), System.Type.GetType(AppHelpers.ManifestDataHolder.GetString2(76066)))
        Dim dcDocFld1 As DataColumn = _resultTable.Columns.Add(AppHelpers.ManifestDataHolder.GetString2(219181), System.Type.GetType(AppHelpers.ManifestDataHolder.GetString2(76066)))
        Dim dcDocFld3 As DataColumn = _resultTable.Columns.Add(AppHelpers.ManifestDataHolder.GetString2(128536), System.Type.GetType(AppHelpers.ManifestDataHolder.GetString2(76066)))
        Dim dcDocFld2 As DataColumn = _resultTable.Columns.Add(AppHelpers.ManifestDataHolder.GetString2(219188), System.Type.GetType(AppHelpers.ManifestDataHolder.GetString2(76066)))
        Dim dcElmntId As DataColumn = _resultTable.Columns.Add(AppHelpers.ManifestDataHolder.GetString2(135666), System.Type.GetType(AppHelpers.ManifestDataHolder.GetString2(12530)))
        Dim dcElmntVal As DataColumn = _resultTable.Columns.Add(AppHelpers.ManifestDataHolder.GetString2(219197), System.Type.GetType(AppHelpers.ManifestDataHolder.GetString2(12530)))
        Dim dcCA As DataColumn = _resultTable.Columns.Add(AppHelpers.ManifestDataHolder.GetString2(28060), System.Type.GetType(AppHelpers.ManifestDataHolder.GetString2(12530)))
        Dim dcPA As DataColumn = _resultTable.Columns.Add(AppHelpers.ManifestDataHolder.GetString2(21113), System.Type.GetType(AppHelpers.ManifestDataHolder.GetString2(12530)))
        Dim dcComnt As DataColumn = _resultTable.Columns.Add(AppHelpers.ManifestDataHolder.GetString2(81708), System.Type.GetType(AppHelpers.ManifestDataHolder.GetString2(12530)))
        Dim dcSeqId As DataColumn = _resultTable.Columns.Add(AppHelpers.ManifestDataHolder.GetString2(81691), System.Type.GetType(AppHelpers.ManifestDataHolder.GetString2(12530)))
        Dim ddStatus As DataColumn = _resultTable.Columns.Add(AppHelpers.ManifestDataHolder.GetString2(36402), System.Type.GetType(AppHelpers.ManifestDataHolder.GetString2(12530)))
        Dim dcFYPY As DataColumn = _resultTable.Columns.Add(AppHelpers.ManifestDataHolder.GetString2(21383), System.Type.GetType(AppHelpers.ManifestDataHolder.GetString2(76066)))
        Dim dcLongDesc As DataColumn = _resultTable.Columns.Add(AppHelpers.ManifestDataHolder.GetString2(27604), System.Type.GetType(AppHelpers.ManifestDataHolder.GetString2(12530)))

        ' Accepting changes on the empty table starts it with no pending row states.
        AppHelpers.TableChangesAccepter.AcceptChanges(_resultTable)

    End Sub


#End Region

End Class
