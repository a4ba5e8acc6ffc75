' Saves the edited Word document back to the database, links document selections to nodes of the
' taxonomy tree through bookmarks, and fills the clause list and the tree's value cells from the
' shared data set. Inserting a tag runs the main path: it bookmarks the selection, pastes the
' selection into HtmlEditor1 to get HTML, writes that HTML to the node's column 3 or column 4 and
' to a tag record, then calls OnSaveClick. OnSaveClick writes the document to _currentPath, moves
' the file into a temp path, and uploads its bytes. The methods share _document, _dataSet,
' _documentId and tgv_Taxonomy. Option Compare Text makes the "=" and "<>" string comparisons in
' this file case-insensitive, but it does not affect DataTable.Select filters.
Option Compare Text

Imports System.IO
Imports WebControl
Imports RemoteClass
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.Spreadsheet
Imports App

Partial Public Class Frm_CstmTaggingWord
    Inherits System.Windows.Forms.Form

#Region "Global Variable"
    Public Delegate Sub DoProcess()
#End Region

#Region "Controls"
#End Region

#Region "Event Handling"
    ''' <summary>
    ''' Collapsing Panel2 puts Button5 at a fixed offset from the form's right edge and shows
    ''' "&lt;&lt;". Expanding places Button5 relative to Panel1's width, on Button4's row, and shows
    ''' "&gt;&gt;".
    ''' </summary>
    Private Sub PositionButtons(sender As Object, e As EventArgs) Handles Button5.Click
        If Not SplitContainer1.Panel2Collapsed Then
            SplitContainer1.Panel2Collapsed = True
            Button5.Location = New Point(Me.Width - Button5.Width - 390, Button5.Location.Y)
            Button5.Text = "<<"
        Else
            SplitContainer1.Panel2Collapsed = False
            Button5.Location = New Point(SplitContainer1.Location.X + SplitContainer1.Panel1.Width - Button5.Width - 345, Button4.Location.Y)
            Button5.Text = ">>"
        End If
    End Sub
    ''' <summary>
    ''' Keeps Button5 next to the splitter after the user drags it.
    ''' </summary>
    Private Sub PositionExpandRightButton(sender As Object, e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        Button5.Location = New Point(SplitContainer1.Location.X + SplitContainer1.Panel1.Width - Button5.Width - 350, Button4.Location.Y)
    End Sub
    ''' <summary>
    ''' Runs when the form closes, despite its name. It releases the COM control before it
    ''' unregisters the form, and it only logs errors, so closing the form never raises an exception
    ''' from here.
    ''' </summary>
    Private Sub OnFormLoad2(sender As Object, e As EventArgs) Handles MyBase.FormClosed
        Try
            Call ReleaseCom(WordDocumentControl)
            Cls_All_iMintReg.FormClose(Me)
        Catch ex As Exception
            AuditTrailLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes bookmarks that are not recorded in the Label table. It first collects them and then
    ''' removes them in a second loop, because removing inside the indexed loop would shift later
    ''' indexes and change Count while the loop runs.
    ''' </summary>
    Private Sub ClearBookmarks()
        Try
            Dim bkmk As Object
            Dim StrBkmrkList As New ArrayList
            Dim count As Integer
            For count = 0 To _document.Bookmarks.Count - 1
                ' A bookmark named exactly "CSTM", in any letter case, is always kept.
                If _document.Bookmarks(count).Name <> "CSTM" Then
                    ' A bookmark is kept when "<documentId>_<name>" matches a BookmarkName in
                    ' Label. For example, with _documentId 7, bookmark CSTM_12 survives only if a
                    ' Label row has BookmarkName '7_CSTM_12'.
                    If _dataSet.Tables("Label").Select("BookmarkName='" & ToStr(CStr(_documentId) & "_" & _document.Bookmarks(count).Name) & "'").Length <= 0 Then
                        Dim j = StrBkmrkList.Add(_document.Bookmarks(count))
                    End If
                End If
            Next
            For Each bkmk In StrBkmrkList
                _document.Bookmarks.Remove(bkmk)
            Next
        Catch ex As Exception
            AuditTrailLog(ex)
            Dim result As DialogResult = LogAndShowMsg("Unable to delete bookmarks.")
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing unless _hasPendingEdit is True, and it does not reset that flag itself. Steps:
    ''' save as .doc, move the file to a temp path, read its bytes, update WordData for this
    ''' document's ID, then delete the temp file.
    ''' </summary>
    Private Sub OnSaveClick(sender As Object, e As EventArgs) Handles btn_Save.Click
        If _hasPendingEdit = True Then
            Try
                _document.SaveDocument(_currentPath, DevExpress.XtraRichEdit.DocumentFormat.Doc)
                ' Mid from the last backslash keeps that backslash. For example, _currentPath
                ' "C:\a\b.doc" with svRepName "D:\Rep" gives "D:\RepTemp\b.doc".
                Dim str_SourceFileNameNew As String = svRepName & "Temp" & Mid(_currentPath, InStrRev(_currentPath, "\"))
                Dim ByteStr() As Byte
                Dim Cmd1 As OleDbCommand
                Try
                    ' A failed rename is only reported; the steps below still run against the temp
                    ' path.
                    RenameFile(_currentPath, str_SourceFileNameNew, True)
                Catch ex As Exception
                    AuditTrailLog(ex)
                    Dim result As DialogResult = LogAndShowMsg("Unable to rename file as " & ex.Message)
                End Try
                ByteStr = File_to_Binary(Trim(str_SourceFileNameNew))
                Cmd1 = New OleDbCommand
                Cmd1.CommandText = "Update WordPlanTextTagAlias Set WordData = ? Where ID = " & CStr(_documentId)
                ' OleDb binds parameters by position to the "?" marker, so "@ImageData" is only a
                ' label here.
                Dim param As OleDbParameter = Cmd1.Parameters.AddWithValue("@ImageData", ByteStr)
                ' The connection is initialised before each call. A nonzero return from
                ' ExecuteNonQueryNew is treated as a failure, and the message in
                ' AppSettings.LastMessage is shown.
                _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, svRepName, 0)
                If Not _remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, Cmd1.CommandText, AppSettings.LastMessage, GetParam(Cmd1)) = 0 Then
                    Dim result As DialogResult = LogAndShowMsg(AppSettings.LastMessage)
                End If
                Try
                    ' The temp copy is only needed for the upload, so it is removed at this point.
                    ' Deleting it can fail while another process still holds the file.
                    If IO.File.Exists(str_SourceFileNameNew) = True Then
                        DeleteFiles(str_SourceFileNameNew)
                    End If
                Catch ex As Exception
                    AuditTrailLog(ex)
                    Try
                        ' The retry ends winword processes that have no main window, so instances
                        ' the user is working in are kept, and then tries the delete once more.
                        Dim proc() = Process.GetProcessesByName("winword")
                        For i As Integer = 0 To proc.Length - 1
                            If proc(i).MainWindowHandle = IntPtr.Zero Then
                                KillAllProcesses(proc(i))
                            End If
                        Next
                        If IO.File.Exists(str_SourceFileNameNew) = True Then
                            DeleteFiles(str_SourceFileNameNew)
                        End If
                    Catch ex1 As Exception
                        AuditTrailLog(ex1)
                        Dim result As DialogResult = LogAndShowMsg("Error while deleting " & ex1.Message)
                    End Try
                End Try
            Catch ex As Exception
                AuditTrailLog(ex)
                Dim result As DialogResult = LogAndShowMsg("Application is unable to save file. Application error: " & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Tags the current tree node with the document selection. Removing the node's old bookmarks
    ''' first keeps one bookmark per node. The bookmark name is "CSTM_" plus Tag(0): for example,
    ''' Tag(0) "Revenue" gives "CSTM_Revenue", and the record key is "7_CSTM_Revenue" for document
    ''' 7, which is the key ClearBookmarks checks for.
    ''' </summary>
    Private Sub OnInsertBookmarkClick(ByVal sender As Object, ByVal e As EventArgs) Handles btn_FTag.Click
        Try
            RemoveNodeBookmarks(tgv_Taxonomy.CurrentNode)
            Dim bkmk As Bookmark = _document.Bookmarks.Create(_document.Selection, "CSTM_" & CStr(tgv_Taxonomy.CurrentNode.Tag(0)))
            Dim HtmlStr As String = ""
            ' The selection reaches HtmlEditor1 through the clipboard. The copy and paste let the
            ' editor turn the selection into HTML markup.
            WordEditor.Copy()
            ' The pause and message pump give the copy time to fill the clipboard before it is
            ' read.
            Threading.Thread.Sleep(500)
            Application.DoEvents()
            ' If the clipboard holds no text, the method returns here. The bookmark created above
            ' stays in the document, and nothing is written or saved.
            If CStr(Clean(Clipboard.GetText())) <> "" Then
                HtmlEditor1.BodyHtml = ""
                HtmlEditor1.Focus()
                ' SendWait sends Ctrl+V to the focused control, so HtmlEditor1 must get focus
                ' first, as the line above does.
                SendKeys.SendWait("^v")
                HtmlStr = CStr(HtmlEditor1.BodyHtml)
            Else
                Return
            End If
            ' Column 4 stores into Tag(2) with DefaultNumberFormat as the role; any other column
            ' stores into column 3 and Tag(1) with DefaultDateFormat. LoadTaggingData reads the
            ' rows back with the same pairing.
            If tgv_Taxonomy.CurrentCell.ColumnIndex = 4 Then
                tgv_Taxonomy.CurrentNode.Cells(4).Value = HtmlStr
                tgv_Taxonomy.CurrentNode.Tag(2) = bkmk.Name
                WriteTagRecord(tgv_Taxonomy.CurrentNode, HtmlStr, CDbl(AppSettings.DefaultNumberFormat), CStr(_documentId) & "_" & bkmk.Name)
                OnSaveClick(Nothing, EventArgs.Empty)
            Else
                tgv_Taxonomy.CurrentNode.Cells(3).Value = HtmlStr
                tgv_Taxonomy.CurrentNode.Tag(1) = bkmk.Name
                WriteTagRecord(tgv_Taxonomy.CurrentNode, HtmlStr, CDbl(AppSettings.DefaultDateFormat), CStr(_documentId) & "_" & bkmk.Name)
                OnSaveClick(Nothing, EventArgs.Empty)
            End If
        Catch ex As Exception
            AuditTrailLog(ex)
        End Try
    End Sub
    Private Sub HandleNoOp(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' NodeVal holds "$"-separated child indexes, read from last to first, so the last segment is
    ''' the top-level index. For example, "3$0$2" resolves to Nodes(2), then its child 0, then that
    ''' node's child 3. Empty segments are skipped, and Val turns a non-numeric segment into 0. If
    ''' every segment is empty, _Node stays Nothing and the Tag check throws, so callers wrap this
    ''' method in Try.
    ''' </summary>
    Private Sub AddNodeByPath(ByVal NodeVal As String, ByVal TagVal As String, Optional ShowMsg As Boolean = False, Optional ExpanNode As Boolean = True)
        Dim ArrNode As Array
        ArrNode = NodeVal.Split("$"c)
        Dim _Node As AdvancedDataGridView.TreeGridNode
        _Node = Nothing
        For i As Integer = ArrNode.Length - 1 To 0 Step -1
            If CStr(Clean(ArrNode.GetValue(i))) <> "" Then
                If IsNothing(_Node) = False Then
                    ' Each parent is expanded before its child is looked up, so the whole path
                    ' ends up open in the tree.
                    Dim ret As Boolean = _Node.Expand
                    _Node = _Node.Nodes.Item(CInt(Val(ArrNode.GetValue(i))))
                Else
                    _Node = tgv_Taxonomy.Nodes.Item(CInt(Val(ArrNode.GetValue(i))))
                End If
            End If
        Next
        ' The match is a case-insensitive substring test on Tag(0). With no match, nothing is
        ' highlighted or selected.
        If UCase(CStr(_Node.Tag(0))).Contains(UCase(CStr(Clean(TagVal)))) Then
            If ExpanNode = True Then
                Call ApplyNodeStyle(_Node)
                ' Highlighted nodes are collected in _pendingItems.
                Dim _pos As Integer = _pendingItems.Add(_Node)
            End If
            If ShowMsg = True Then
                tgv_Taxonomy.CurrentCell = _Node.Cells(0)
                ' Scrolls so that the selected row shows one row below the top, or at row 0 for
                ' the first row.
                tgv_Taxonomy.FirstDisplayedScrollingRowIndex = Math.Max(0, _Node.Cells(0).RowIndex - 1)
            End If
        End If
        Dim ret1 As Boolean = tgv_Taxonomy.Focus
    End Sub
    Private Sub ApplyNodeStyle(ByVal _ParentNode As AdvancedDataGridView.TreeGridNode)
        _ParentNode.DefaultCellStyle.BackColor = Color.Yellow
    End Sub
    ''' <summary>
    ''' Clears the grey "Search" placeholder on entry; OnResetNameClick puts it back when the box
    ''' loses focus.
    ''' </summary>
    Private Sub OnClearNameClick(ByVal sender As Object, ByVal e As EventArgs) Handles WebTextBox1.Enter
        WebTextBox1.Text = ""
        WebTextBox1.ForeColor = Color.Black
    End Sub
    ''' <summary>
    ''' Any key opens the node picker, seeded with the character of the pressed key code.
    ''' </summary>
    Private Sub OnSearchKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles WebTextBox1.KeyDown
        If tgv_Taxonomy.Nodes.Count > 0 Then
            Dim frmselctNode As New Frm_NewSelectNodeNew
            Call frmselctNode.SendOption(_dataSet, Clean(WebTextBox1.Text), _taggingTable)
            frmselctNode.Location = New Point(MapLocationtocurrentmonitor(WordDocumentControl.Location))
            frmselctNode.txt_Search.Text = Chr(e.KeyCode).ToString
            Dim result As DialogResult = frmselctNode.ShowDialog
            ' When AppSettings.IsAutoSave is True after the dialog closes, the flag is cleared and
            ' TemplateName is looked up in _indexByPath to find the node to select and highlight.
            ' TemplateName and OutputFile are then emptied, so the next key press starts clean.
            If AppSettings.IsAutoSave = True Then
                AppSettings.IsAutoSave = False
                Dim nodePath As String = CStr(_indexByPath(AppSettings.TemplateName))
                Try
                    AddNodeByPath(nodePath, AppSettings.TemplateName, True, True)
                Catch ex As Exception
                    AuditTrailLog(ex)
                End Try
                AppSettings.TemplateName = ""
                AppSettings.OutputFile = ""
            End If
        End If
    End Sub
    Private Sub OnResetNameClick(ByVal sender As Object, ByVal e As EventArgs) Handles WebTextBox1.Leave
        WebTextBox1.Text = "Search"
        WebTextBox1.ForeColor = Color.Gray
    End Sub
    ''' <summary>
    ''' Writes the HTML editor's content into the current node and records the node with an empty
    ''' bookmark key. Column 4 uses the number role and any other column uses the date role, the
    ''' same split OnInsertBookmarkClick uses.
    ''' </summary>
    Private Sub OnTreeSelectionChanged(sender As Object, e As EventArgs)
        If Not IsNothing(tgv_Taxonomy.CurrentNode) Then
            Dim StrVal As String
            If tgv_Taxonomy.CurrentCell.ColumnIndex = 4 Then
                StrVal = ""
                Call RemoveNodeBookmarks(tgv_Taxonomy.CurrentNode)
                ' TextBlock elements keep the whole document HTML, passed through ReplaceString
                ' and written back into the editor. Other elements store only the body HTML.
                If UCase(CStr(tgv_Taxonomy.CurrentNode.Tag(0))).Contains("TextBlock".ToUpper) Then
                    StrVal = ReplaceString(Trim(CStr(Clean(HtmlEditor1.DocumentHtml))))
                    HtmlEditor1.DocumentHtml = StrVal
                Else
                    StrVal = CStr(Clean(HtmlEditor1.BodyHtml))
                End If
                tgv_Taxonomy.CurrentNode.Cells(4).Value = StrVal
                Call WriteTagRecord(tgv_Taxonomy.CurrentNode, StrVal, CDbl(AppSettings.DefaultNumberFormat), "")
                btn_SaveData.Enabled = True
                HtmlEditor1.Parent.Enabled = True
                HtmlEditor1.TopLevelControl.Enabled = True
            Else
                Dim StrName As String = ""
                Call RemoveNodeBookmarks(tgv_Taxonomy.CurrentNode)
                If UCase(CStr(tgv_Taxonomy.CurrentNode.Tag(0))).Contains("TextBlock".ToUpper) Then
                    StrName = ReplaceString(Trim(CStr(Clean(HtmlEditor1.DocumentHtml))))
                    HtmlEditor1.DocumentHtml = StrName
                Else
                    StrName = CStr(Clean(HtmlEditor1.BodyHtml))
                End If
                tgv_Taxonomy.CurrentNode.Cells(3).Value = StrName
                Call WriteTagRecord(tgv_Taxonomy.CurrentNode, StrName, CDbl(AppSettings.DefaultDateFormat), "")
                btn_SaveData.Enabled = True
                HtmlEditor1.Parent.Enabled = True
                HtmlEditor1.TopLevelControl.Enabled = True
            End If
        End If
    End Sub
    Private Sub OnSheetChanged(sender As Object, e As AxOWC11.ISpreadsheetEventSink_SheetChangeEvent) Handles ExcelViewer.SheetChange
        ' Turns protection back on after each sheet change.
        ExcelViewer.ActiveSheet.Protection.Enabled = True
    End Sub
    ''' <summary>
    ''' Recursively blanks columns 3 and 4 of every descendant. Called with Nothing, it starts from
    ''' the children of tgv_Taxonomy.Nodes(1), the second top-level node, so the first top-level
    ''' branch is left as it is. If the tree has fewer than two top-level nodes, the error is only
    ''' logged.
    ''' </summary>
    Private Sub ClearNodeCells(Optional ByVal _ParentNode As AdvancedDataGridView.TreeGridNode = Nothing)
        Try
            If _ParentNode Is Nothing Then
                For Each _Node As AdvancedDataGridView.TreeGridNode In tgv_Taxonomy.Nodes(1).Nodes
                    _Node.Cells(3).Value = ""
                    _Node.Cells(4).Value = ""
                    Call ClearNodeCells(_Node)
                Next
            Else
                For Each _Node As AdvancedDataGridView.TreeGridNode In _ParentNode.Nodes
                    _Node.Cells(3).Value = ""
                    _Node.Cells(4).Value = ""
                    Call ClearNodeCells(_Node)
                Next
            End If
        Catch ex As Exception
            AuditTrailLog(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the tree's values for the selected clause. The clause ID comes from ItemData1 at the
    ''' same index as the selected item, so ProcessTagging's three lists must stay aligned.
    ''' </summary>
    Private Sub LoadTaggingData(sender As Object, e As EventArgs) Handles cmb_Name.SelectedIndexChanged
        ClearNodeCells(Nothing)
        Try
            Dim DrTable As DataRow()
            ' Rows whose LabelRoleId equals DefaultDateFormat fill column 3; the second query
            ' fills column 4 from rows whose DefaultRoleId equals DefaultNumberFormat.
            DrTable = _dataSet.Tables("Label").Select("ParentLabelId=" & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & " and LabelRoleId=" & AppSettings.DefaultDateFormat)
            For i As Integer = 0 To DrTable.Length - 1
                Dim Dr As DataRow
                Dr = DrTable(i)
                GetNodeFromPath(CStr(Dr("NodePath"))).Cells(3).Value = Clean(Dr("LabelDesc"))
            Next
            DrTable = _dataSet.Tables("Label").Select("ParentLabelId=" & CStr(cmb_Name.ItemData1(cmb_Name.SelectedIndex)) & " and DefaultRoleId=" & AppSettings.DefaultNumberFormat)
            For i As Integer = 0 To DrTable.Length - 1
                Dim Dr As DataRow
                Dr = DrTable(i)
                GetNodeFromPath(CStr(Dr("NodePath"))).Cells(4).Value = Clean(Dr("LabelDesc"))
            Next
        Catch ex As Exception
            AuditTrailLog(ex)
        End Try
    End Sub
    Private Sub OnOpenPlanAliasClick(sender As Object, e As EventArgs)
        Dim frmPlanAlias As New frm_PlanAlias
        Call frmPlanAlias.Sendoption(_dataSet)
        Dim result As DialogResult = frmPlanAlias.ShowDialog
        ' The alias dialog can change _dataSet, so the combo list is rebuilt after it closes.
        Call ProcessTagging()
    End Sub
    ''' <summary>
    ''' Rebuilds cmb_Name, where Items, ItemData and ItemData1 are parallel lists that must get
    ''' exactly one entry each per item.
    ''' </summary>
    Private Sub ProcessTagging()
        Try
            cmb_Name.Items.Clear()
            cmb_Name.ItemData.Clear()
            cmb_Name.ItemData1.Clear()
            ' For categories 1 and 2, distinct clauses are added in ClauseName order. A clause is
            ' skipped when it has no active label row or when its FCFSClauseId is already listed,
            ' which removes duplicates.
            If _categoryCode = 1 Or _categoryCode = 2 Then
                Dim dataview As DataView = GetDataView(_dataSet.Tables(_filterKey))
                Dim dr As DataRow()
                dr = dataview.ToTable(True, "ClauseName", "CmpFinClauseId", "FCFSClauseId", "SubDivId").Select("", "ClauseName")
                For i As Integer = 0 To dr.Length - 1
                    Dim row As DataRow = dr(i)
                    If Not (_dataSet.Tables(_filterKey).Select("LabelId=" & row("FCFSClauseId") & " and Active=1").Length = 0 Or cmb_Name.ItemData1.Contains(Clean(row("FCFSClauseId")))) Then
                        Dim Index As Integer = cmb_Name.Items.Add(Clean(row("ClauseName")))
                        Dim up As Integer = cmb_Name.ItemData.Add(Clean(row("CmpFinClauseId")))
                        Dim ItemData As Integer = cmb_Name.ItemData1.Add(Clean(row("FCFSClauseId")))
                    End If
                Next
                ' After the clauses, aliases of labels whose ElementName equals _searchText are
                ' added. Their ItemData entry is empty and their ItemData1 entry holds the
                ' AliasId.
                Dim labelView As DataView = GetDataView(_dataSet.Tables("Label"))
                Dim drLabel As DataRow() = labelView.ToTable(True, "LabelId", "ElementName").Select("ElementName='" & _searchText & "'")
                For i As Integer = 0 To drLabel.Length - 1
                    Dim row As DataRow = drLabel(i)
                    Dim drAlias As DataRow() = _dataSet.Tables("ClauseAlias").Select("LabelId=" & row("LabelId"))
                    If Not (drAlias.Length = 0 Or cmb_Name.ItemData1.Contains(Clean(row("LabelId")))) Then
                        Dim Index As Integer = cmb_Name.Items.Add(Clean(drAlias(0)("ClauseName")))
                        Dim up As Integer = cmb_Name.ItemData.Add("")
                        Dim ItemData As Integer = cmb_Name.ItemData1.Add(Clean(drAlias(0)("AliasId")))
                    End If
                Next
            Else
                Dim dr As DataRow()
                ' Every other category lists the default clauses, keeping NodePath in ItemData and
                ' FootNoteId in ItemData1.
                dr = _dataSet.Tables("Clause").Select("IsDefault=1")
                For i As Integer = 0 To dr.Length - 1
                    Dim row As DataRow = dr(i)
                    Dim Index As Integer = cmb_Name.Items.Add(Clean(row("LabelName")))
                    Dim up As Integer = cmb_Name.ItemData.Add(Clean(row("NodePath")))
                    Dim ItemData As Integer = cmb_Name.ItemData1.Add(Clean(row("FootNoteId")))
                Next
            End If
        Catch ex As Exception
            AuditTrailLog(ex)
        End Try
    End Sub
    Private Sub OnOpenDocumentClick(sender As Object, e As EventArgs)
        ' If the tagging form is already visible, it is brought forward instead of being opened
        ' again.
        If Not FormRegistry.CustomTaggingForm Is Nothing Then
            If FormRegistry.CustomTaggingForm.Visible Then
                Dim _bool = FormRegistry.CustomTaggingForm.Focus
                FormRegistry.CustomTaggingForm.BringToFront()
                Return
            End If
        End If
        Dim dtPath As New DataTable
        Call SetWhereClause(1, 1)
        Call ToStr("Loading document...", 1, 3)
        _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, AppSettings.ReportFileName & AppSettings.InputFile, svRepName, 0)
        _remoteServer.GetDataTable(AppSettings.ReportSubtitle, "WordPlanTextTagAlias", AppSettings.LastMessage, dtPath, "*")
        ' Exactly one stored row opens that document in the tagging form. Zero rows or several
        ' rows fall through to the document picker below.
        If dtPath.Rows.Count = 1 Then
            Dim dr As DataRow = dtPath.Rows(0)
            Call ToStr("Opening document...", 2, 3)
            ' FileMode.Create overwrites any earlier copy with the bytes from the database.
            Using fstr As New System.IO.FileStream(CStr(svRepName & "\" & dr("WordName") & ".doc"), System.IO.FileMode.Create)
                Dim BinaryData As Byte() = CType(dr("WordData"), Byte())
                fstr.Write(BinaryData, 0, BinaryData.Length)
            End Using
            Dim str As String = GetFileNameFromPath(Trim(CStr(svRepName & "\" & dr("WordName") & ".doc")))
            FormRegistry.CustomTaggingForm = New frm_cstmTagging
            FormRegistry.CustomTaggingForm.MdiParent = FormRegistry.MainForm
            FormRegistry.CustomTaggingForm.SendOption1()
            Call ToStr("Opening tagging...", 3, 3)
            FormRegistry.CustomTaggingForm.Show()
            ' The file name and FootNoteId are passed to the form after it is shown.
            FormRegistry.CustomTaggingForm.sendoption(str, CInt(Val(dr("FootNoteId"))))
            Call ClearMHtmlEditorName()
            Return
        End If
        Call ClearMHtmlEditorName()
        ' The picker form is created again when it was never made or has been disposed; otherwise
        ' the existing one only gets focus.
        If FormRegistry.WorddocForm Is Nothing Then
            FormRegistry.WorddocForm = New Frm_worddoc()
            Call FormRegistry.WorddocForm.sendoption(0, 0)
            Dim result As DialogResult = FormRegistry.WorddocForm.ShowDialog
        Else
            If FormRegistry.WorddocForm.IsDisposed = True Then
                FormRegistry.WorddocForm = New Frm_worddoc()
                Call FormRegistry.WorddocForm.sendoption(0, 0)
                Dim result As DialogResult = FormRegistry.WorddocForm.ShowDialog
            Else
                Dim ret As Boolean = FormRegistry.WorddocForm.Focus
            End If
        End If
    End Sub
    Private Sub OpenPendingIssues(ByVal sender As Object, ByVal e As EventArgs)
        Dim pIssue As New frm_PendingIssues
        ' Opens the pending-issues dialog for _financialPath and waits until it closes.
        Call pIssue.SendOption(_financialPath)
        Dim result As DialogResult = pIssue.ShowDialog
    End Sub
    Private Sub OnProtectSheetClick(sender As Object, e As EventArgs)
        ' Protection is applied only when the active sheet is not already protected, so repeated
        ' clicks leave it as it is.
        EnableDisableEditNew(SpreadsheetView, True)
        If SpreadsheetView.ActiveWorksheet.IsProtected = False Then
            SpreadsheetView.ActiveWorksheet.Protect("PROTECT_PASSWORD", WorksheetProtectionPermissions.Default)
        End If
    End Sub
    Private Sub OnUnprotectSheetClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Runs the same steps as OnProtectSheetClick, so the active worksheet ends up protected.
        EnableDisableEditNew(SpreadsheetView, True)
        If SpreadsheetView.ActiveWorksheet.IsProtected = False Then
            SpreadsheetView.ActiveWorksheet.Protect("PROTECT_PASSWORD", WorksheetProtectionPermissions.Default)
        End If
    End Sub
    Private Sub HandleKeyPress(sender As Object, e As KeyEventArgs)
        ' Marks Ctrl+A as handled so the control does not act on it.
        If e.Control And e.KeyCode = Keys.A Then
            e.Handled = True
        End If
    End Sub
    Private Sub OnToggleSheetLock(ByVal sender As Object, ByVal e As EventArgs)
        ' Runs the same steps as OnProtectSheetClick, so the active worksheet ends up protected.
        EnableDisableEditNew(SpreadsheetView, True)
        If SpreadsheetView.ActiveWorksheet.IsProtected = False Then
            SpreadsheetView.ActiveWorksheet.Protect("PROTECT_PASSWORD", WorksheetProtectionPermissions.Default)
        End If
    End Sub
#End Region
End Class
