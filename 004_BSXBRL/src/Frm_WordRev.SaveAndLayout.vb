' Links the review form's taxonomy tree, financial tree, HTML editor and embedded Word document.
' Clicking a taxonomy row loads that node's stored text into the editor. Inserting a bookmark ties
' the current Word selection to the current node, saves the node and sends the saved document
' through the remote server. Applying writes the editor text back to the node instead. In the
' cell-click, insert and apply handlers, giNoteOrLineItem decides whether the line-item or the
' notes column is used. Panel toggles and splitter moves reposition the toggle buttons and resize
' the Word control; the left splitter position is kept in SaveArrangement.txt and read back by
' RestoreLayout when the timer first fires.
Imports WebControlCS
Imports System.IO
Imports System.Data.OleDb
Imports System.Threading
Imports System.Web
Imports RemoteClass
Imports Ionic.Zip
Imports App

Partial Public Class Frm_WordRev
    Inherits System.Windows.Forms.Form

    Delegate Sub DoProcess()
    ''' <summary>
    ''' Collects the taxonomy nodes that SelectNodeByPath selects when the matched node's text
    ''' contains the searched text.
    ''' </summary>
    Dim ary As ArrayList

    ''' <summary>
    ''' Shows the save button and editor only when _selectedIndex is 0, then loads the clicked row's
    ''' stored text. Line-item mode reads the unique-reference column and notes mode reads the notes
    ''' column. The editor is emptied first, so it never keeps the previous row's text.
    ''' </summary>
    Private Sub OnTaxonomyCellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs)

        Try
            Me.btn_SaveData.Visible = (_selectedIndex = 0)
            Me.HtmlEditor1.Parent.Visible = (_selectedIndex = 0)
            Me.HtmlEditor1.Toolbar1.Visible = (_selectedIndex = 0)

            HtmlEditor1.SetHtml("")
            If giNoteOrLineItem = GIVALUE_LINEITEM Then
                HtmlEditor1.SetHtml(Clean(tgv_Taxonomy.GetNodeForRow(e.RowIndex).Cells.Item(_COLUMN_UNIQUEREFERENCE).Value))
            Else
                HtmlEditor1.SetHtml(Clean(tgv_Taxonomy.GetNodeForRow(e.RowIndex).Cells.Item(_COLUMN_NOTESUNIQUEREFERENCE).Value))

            End If
        Catch ex As Exception
            WriteErrorLog(ex)
        End Try

    End Sub

#Region "Drag Drop Mapped Nodes"

    ''' <summary>
    ''' The root row (its description equals the first node's document-element cell) can never be
    ''' dragged. For FR type "cpr" nothing else happens; for any other type the mapping panel is
    ''' hidden instead.
    ''' </summary>
    Private Sub OnFinancialMouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)

        If Clean(tgv_Financial.CurrentNode.Cells.Item(_COLUMN_DESCRIPTION).Value) = Clean(tgv_Financial.Nodes.Item(0).Cells.Item(_COLUMN_DOCUMENTELEMENT).Value) Then
            If LCase(giFRType) = "cpr" Then
                Exit Sub
            Else
                Call HideLeaveMapping()
                Exit Sub
            End If
        End If

        Dim hti As DataGridView.HitTestInfo
        hti = tgv_Financial.HitTest(e.X, e.Y)
        If hti.RowIndex >= 0 Then
            Dim drv As DataRowView
            drv = tgv_Financial.Rows.Item(hti.RowIndex).DataBoundItem
            Dim effect0 As System.Windows.Forms.DragDropEffects
            ' The description is wrapped with the same "AccountingTitle" marker on both sides, so
            ' the receiver can tell this text apart from other dragged text and cut out the title
            ' between the markers.
            effect0 = tgv_Financial.DoDragDrop("AccountingTitle" & Clean(tgv_Financial.CurrentNode.Cells.Item(_COLUMN_DESCRIPTION).Value).ToString & "AccountingTitle", DragDropEffects.Move)

        End If

    End Sub

    ''' <summary>
    ''' Toggles the editor panel. When the panel is shown the button sits at x = 1 with "&lt;"; when
    ''' it is collapsed the button moves to the splitter position with "&gt;". Either way the Word
    ''' control is resized afterwards to fit the new space.
    ''' </summary>
    Private Sub OnEditorButtonClick(sender As System.Object, e As System.EventArgs)

        If Me.SplitContainer4.Panel2Collapsed = True Then
            Me.SplitContainer4.Panel2Collapsed = False
            Me.Button4.Location = New System.Drawing.Point(1, Me.Button4.Location.Y)
            Me.Button4.Text = "<"
        Else

            Me.SplitContainer4.Panel2Collapsed = True
            Me.Button4.Location = New System.Drawing.Point(SplitContainer4.Location.X + SplitContainer4.SplitterDistance, Me.Button4.Location.Y)
            Me.Button4.Text = ">"

        End If

        Try
            WordControl.WebOnResize()
        Catch ex As Exception
            WriteErrorLog(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Keeps the editor toggle button on the splitter line as it moves and lets the Word control
    ''' relayout.
    ''' </summary>
    Private Sub OnEditorSplitterMoved(sender As System.Object, e As System.Windows.Forms.SplitterEventArgs)

        Me.Button4.Location = New System.Drawing.Point(SplitContainer4.Location.X + SplitContainer4.SplitterDistance, Me.Button4.Location.Y)

        Try
            WordControl.WebOnResize()
        Catch ex As Exception
            WriteErrorLog(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the left panel. The button is kept 10 pixels inside the form's right edge when the
    ''' panel is shown, or 10 pixels left of the splitter when it is collapsed. The arrow text flips
    ''' to match.
    ''' </summary>
    Private Sub OnLeftButtonClick(sender As System.Object, e As System.EventArgs)

        If Me.SplitContainer1.Panel1Collapsed = True Then
            Me.SplitContainer1.Panel1Collapsed = False
            Me.Button5.Location = New System.Drawing.Point(Me.Width - Me.Button5.Width - 10, Me.Button5.Location.Y)
            Me.Button5.Text = ">"
        Else

            Me.SplitContainer1.Panel1Collapsed = True
            Me.Button5.Location = New System.Drawing.Point(Me.SplitContainer1.Location.X + Me.SplitContainer1.SplitterDistance - Me.Button5.Width - 10, Me.Button5.Location.Y)
            Me.Button5.Text = "<"

        End If

        Try
            WordControl.WebOnResize()
        Catch ex As Exception
            WriteErrorLog(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Together with OnSplitterMouseDown, sets _isBusy, the flag that OnLeftSplitterMoved checks
    ''' before saving the splitter position.
    ''' </summary>
    Private Sub OnSplitterMouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)
        _isBusy = True
    End Sub

    Private Sub OnSplitterMouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs)
        _isBusy = False
    End Sub
    Private Sub OnLeftSplitterMoved(sender As System.Object, e As System.Windows.Forms.SplitterEventArgs)

        Me.Button5.Location = New System.Drawing.Point(Me.SplitContainer1.Location.X + Me.SplitContainer1.SplitterDistance - Me.Button5.Width - 10, Me.Button5.Location.Y)
        Try
            WordControl.WebOnResize()
        Catch ex As Exception
            WriteErrorLog(ex)
        End Try
        ' The distance is written only while _isBusy is set. RestoreLayout clears the flag before
        ' applying the saved value, so the move that the restore causes does not write the file
        ' again. The file is overwritten and holds a single line.
        If _isBusy = True Then
            Try
                Dim strWriter As StreamWriter
                strWriter = New StreamWriter(Application.StartupPath & gstrReportTemplatePath & "SaveArrangement.txt", False)
                strWriter.WriteLine(Me.SplitContainer1.SplitterDistance.ToString)
                strWriter.Close()
                strWriter.Dispose()

            Catch ex As Exception
                WriteErrorLog(ex)

            End Try
        End If
        Try

            ' Resizes the description column to SplitContainer3's width less ivalueeight, so the
            ' column follows the panel width after each move.
            tgv_Taxonomy.Columns.Item(_COLUMN_DESCRIPTION).Width = (SplitContainer3.Width - ivalueeight)
        Catch ex As Exception
            WriteErrorLog(ex)
        End Try
    End Sub

    Private Sub OnCloseClick(sender As System.Object, e As System.EventArgs)
        Try
            ' The Word control is closed before the form is unloaded, so the document is released
            ' while the form still exists.
            WordControl.ControlClose()
            CloseForm_Unload(Me)
        Catch ex As Exception
            WriteErrorLog(ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Removes every bookmark in the Word document that has no row in the document table for the
    ''' current index. A row matches by report name "&lt;_selectedIndex&gt;_&lt;bookmark name&gt;";
    ''' for example, index 2 and bookmark "B1" look for "2_B1".
    ''' </summary>
    Private Sub ExportBookmarks()
        Dim hsbookmark As ArrayList
        hsbookmark = New ArrayList
        Dim i As Integer = 1
        Dim count As Integer
        count = WordControl.document.Bookmarks.Count

        Try

            ' Word's bookmark collection is 1-based, so i runs from 1 to count.
            Do Until i = count + 1
                If _dataSet.Tables(_Tabel_Document).Select(_COLUMN_REPORTNAME & " = '" & ToStr(_selectedIndex & "_" & WordControl.document.Bookmarks.Item(i).Name) & "'").Length > 0 Then

                Else
                    ' Bookmarks are only gathered here and deleted after the loop, because
                    ' deleting inside it would shift the indexes and skip entries.
                    hsbookmark.Add(WordControl.document.Bookmarks.Item(i))
                End If
                i = i + 1
            Loop

            For Each bkmark As Word.Bookmark In hsbookmark
                bkmark.Delete()
            Next

        Catch ex As Exception
            Dim objAnswer As DialogResult
            objAnswer = MessageBox.Show(vbNewLine & ex.Message, str_Product_short_name)
            WriteErrorLog(ex)
        End Try

    End Sub

    Private Sub SaveDocumentToServer(sender As Object, e As EventArgs)

        If _autoExpand = True Then

            Try
                Dim str2 As String
                Me.WordControl.document.SaveAs(_currentKey)
                ' Substring keeps the leading backslash. For example, _currentKey "C:\docs\r1.rtf"
                ' gives the startup path, then the template path, then "\r1.rtf".
                str2 = Application.StartupPath & gstrReportTemplatePath & _currentKey.Substring(_currentKey.LastIndexOf("\"))

                Try
                    ' A failed copy only shows a message. The code then goes on and reads the
                    ' destination, which may be missing or stale.
                    File.Copy(_currentKey, str2, True)
                Catch ex As Exception
                    Dim objAnswer As DialogResult
                    objAnswer = MessageBox.Show(ManifestDataHolder.GetString2(388657) & ex.Message)
                End Try

                Dim bytes() As Byte
                Dim myFileInfo As System.IO.FileInfo = New FileInfo(str2)
                bytes = myFileInfo.SerializeObjForRemoteCall

                Dim cmd As OleDbCommand
                cmd = New OleDbCommand()

                cmd.CommandText = "Select  * from " & _Tabel_Document & " where " & _COLUMN_TAGLABEL & "=" & _selectedIndex

                Dim prmImageByte As OleDbParameter = cmd.Parameters.Add("@HTML", bytes)
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, gstrUserName, intModeTansaction)

                Dim rowsAffec As Object = _remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cmd.CommandText, AppSettings.ConnectionStatus, cmd.SerializeObjForRemoteCall)
                ' The server reply must be exactly one affected row; any other value shows the
                ' connection status text.
                Dim rowsAffecdoc As Boolean = (rowsAffec = 1)
                If (rowsAffecdoc = False) Then
                    Dim objAnswer As DialogResult
                    objAnswer = MessageBox.Show(AppSettings.ConnectionStatus, str_Product_short_name)
                End If

                Try
                    Dim fileExists As Boolean = File.Exists(str2)
                    If fileExists Then
                        Dim objproc() As Process
                        Dim objprocess As Process
                        ' If the copy is locked, the WINWORD processes with no main window are
                        ' killed, so instances the user is working in are kept, and the delete is
                        ' retried once. A second failure reaches the outer handler and shows the
                        ' "Can not Delete" message.
                        Try
                            File.Delete(str2)
                        Catch ex As Exception
                            WriteErrorLog(ex)
                            objproc = Process.GetProcessesByName("WINWORD")
                            For Each objprocess In objproc
                                If objprocess.MainWindowHandle = IntPtr.Zero Then
                                    objprocess.Kill()
                                End If
                            Next
                            fileExists = File.Exists(str2)
                            If fileExists Then
                                File.Delete(str2)
                            End If
                        End Try
                    End If
                Catch ex As Exception
                    Dim objAnswer As DialogResult
                    objAnswer = MessageBox.Show("Can not Delete the file please close all preopen file.", str_Product_short_name)
                    WriteErrorLog(ex)
                End Try

            Catch ex As Exception
                Dim objAnswer As DialogResult
                objAnswer = MessageBox.Show("Can not save file in Rich Text Format.", str_Product_short_name)
                WriteErrorLog(ex)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Adds a bookmark over the current Word selection, named from a fixed prefix and the node's
    ''' document-element tag. The bookmark's text reaches the editor through the clipboard. If the
    ''' copied text is empty after Clean, the method exits before anything is saved.
    ''' </summary>
    Private Sub OnInsertBookmarkClick(sender As Object, e As EventArgs)
        Try
            Call CollectBookmarkNodes(tgv_Taxonomy.CurrentNode)
            Dim bkmark As Word.Bookmark
            Dim strText As String
            bkmark = WordControl.document.Application.Selection.Bookmarks.Add(ManifestDataHolder.GetString2(75992) & CStr(tgv_Taxonomy.CurrentNode.Tag(_COLUMN_DOCUMENTELEMENT)), WordControl.document.Application.Selection.Range)
            strText = ""
            bkmark.Range.Copy()
            ' The pause and DoEvents give the clipboard time to receive the copied range before it
            ' is read.
            Thread.Sleep(ManifestKeyHolder.GetInt(475348))
            Application.DoEvents()
            If CStr(Clean(Clipboard.GetText())) <> "" Then
                HtmlEditor1.SetHtml("")
                HtmlEditor1.Focus()
                ' Sends the configured key sequence to the focused, emptied editor. The resulting
                ' HTML becomes the node's text.
                SendKeys.SendWait(ManifestDataHolder.GetString2(386391))
                strText = CStr(HtmlEditor1.GetHtml())
            Else
                Exit Sub
            End If

            ' Line-item mode stores the text and bookmark name in the unique-reference slots and
            ' saves with AppSettings.Current. Notes mode uses the notes slots and
            ' AppSettings.Original. Both record "<_selectedIndex>_<bookmark name>" and then push
            ' the document to the server.
            If giNoteOrLineItem = GIVALUE_LINEITEM Then
                tgv_Taxonomy.CurrentNode.Cells.Item(_COLUMN_DOCUMENTELEMENT).Value = strText
                tgv_Taxonomy.CurrentNode.Tag(_COLUMN_UNIQUEREFERENCE) = bkmark.Name
                Call SaveNodeRecord(tgv_Taxonomy.CurrentNode, strText, CDbl(AppSettings.Current), _selectedIndex & "_" & bkmark.Name)
                Call SaveDocumentToServer(Nothing, EventArgs.Empty)
            Else
                tgv_Taxonomy.CurrentNode.Cells.Item(_COLUMN_NOTESUNIQUEREFERENCE).Value = strText
                tgv_Taxonomy.CurrentNode.Tag(_COLUMN_NOTESUNIQUEREFERENCE) = bkmark.Name
                Call SaveNodeRecord(tgv_Taxonomy.CurrentNode, strText, CDbl(AppSettings.Original), _selectedIndex & "_" & bkmark.Name)
                Call SaveDocumentToServer(Nothing, EventArgs.Empty)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub HandleNoOpEvent(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Stores the bookmark reference column1 for element column2 in the account-title table. If the
    ''' cached dataset already holds that element, it updates the row; otherwise it inserts column2,
    ''' TableName and column1. It returns True only when the server reports at least one affected
    ''' row.
    ''' </summary>
    Private Function SaveBookmarkRecord(ByVal TableName As String, ByVal column1 As String, ByVal column2 As String) As Boolean
        Try
            Dim inscmd As OleDbCommand = New OleDbCommand()
            Dim selectcmd As OleDbCommand = New OleDbCommand()
            Try
                ' Whether to update or insert is decided from the local dataset copy, not by
                ' querying the server, so a stale cache chooses the wrong statement.
                If _dataSet.Tables(_Table_AccountTitle).Select(_COLUMN_ELEMENTID & "='" & ToStr(column2) & "'").Length > 0 Then

                    inscmd.CommandText = "update " & _Table_AccountTitle & " set " & _COLUMN_UNIQUEREFERENCE & "=? where " & _
                          _COLUMN_ELEMENTID & "=?"
                    ' OleDb binds "?" placeholders by position, so parameters must be added in
                    ' placeholder order: reference first, element second.
                    inscmd.Parameters.Add("?", column1)
                    inscmd.Parameters.Add("?", column2)

                    Call _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, gstrUserName, intModeTansaction)
                    If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, inscmd.CommandText, AppSettings.ConnectionStatus, inscmd.SerializeObjForRemoteCall)) > 0 Then
                        Return True
                    End If
                    Return False
                End If

                inscmd.CommandText = "insert into " & _Table_AccountTitle & " (" & _COLUMN_ELEMENTID & "," & _COLUMN_REPORTSHEETNAME & "," & _
                       _COLUMN_UNIQUEREFERENCE & ") values (?,?,?)"
                ' Insert order follows the column list: element ID, sheet name (TableName), then
                ' reference.
                inscmd.Parameters.Add("?", column2)
                inscmd.Parameters.Add("?", TableName)
                inscmd.Parameters.Add("?", column1)

                Call _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, gstrUserName, intModeTansaction)
                If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, inscmd.CommandText, AppSettings.ConnectionStatus, inscmd.SerializeObjForRemoteCall)) > 0 Then
                    Return True
                End If
                Dim answer As MsgBoxResult = MsgBox(AppSettings.ConnectionStatus)
                Return False
            Catch ex As Exception
                WriteErrorLog(ex)
            End Try
        Catch ex As Exception
            WriteErrorLog(ex)
        End Try

        Return False

    End Function

#Region "Find Node"

    ''' <summary>
    ''' Walks a "-"-separated index path from the second-to-last piece back to the second, skipping
    ''' empty pieces. The first non-empty piece indexes a root node and each later one a child. For
    ''' example, "-3-0-2-" goes to root 2, child 0, then child 3. The first and last pieces are
    ''' never read.
    ''' </summary>
    Private Sub SelectNodeByPath(ByVal strFind As String, ByVal strusedText As String, Optional ByVal blSetFoucus As Boolean = False, Optional blSelectNode As Boolean = True)
        Dim arrColumns() As String = strFind.Split(CChar("-"))

        Dim node As AdvancedDataGridView.TreeGridNode = Nothing
        For i As Integer = arrColumns.GetUpperBound(0) - 1 To 1 Step -1

            If CStr(arrColumns.GetValue(i)) <> "" Then
                If Not node Is Nothing Then

                    node.Expand()

                    ' The parent is expanded before its child is looked up by index.
                    node = node.Nodes.Item(CInt(CLng(arrColumns.GetValue(i))))

                Else
                    node = tgv_Taxonomy.Nodes(CInt(CLng(arrColumns.GetValue(i))))
                End If

            End If

        Next

        ' The node is only selected or focused if its document-element tag contains the searched
        ' text, ignoring case.
        If LCase(CStr(node.Tag(_COLUMN_DOCUMENTELEMENT))).Contains(LCase(CStr(Clean(strusedText)))) Then

            If blSelectNode = True Then

                Call ResetNodeState(node)
                Dim intIndex As Integer = ary.Add(node)

            End If
            If blSetFoucus = True Then
                Call gloAppearance.ScrollToNode(tgv_Taxonomy, CStr(node.Cells.Item(_COLUMN_DOCUMENTELEMENT).Value))
                Dim objAnswer As Boolean = tgv_Taxonomy.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects the node in the grid by its document-element cell text, then gives the grid focus.
    ''' </summary>
    Private Sub ResetNodeState(ByVal selNode As AdvancedDataGridView.TreeGridNode)

        Call gloAppearance.SelectNode(tgv_Taxonomy, CStr(selNode.Cells.Item(_COLUMN_DOCUMENTELEMENT).Value))
        Dim objAnswer As Boolean = tgv_Taxonomy.Focus()

    End Sub

#End Region

#Region "SelectOfficialDimensions"

    Private Sub ClearTextBox(sender As Object, e As System.EventArgs)

        WebTextBox1.Text = ""
        WebTextBox1.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Opens the node-search dialog seeded with the pressed key. For example, the A key has
    ''' KeyValue 65, so the search box starts with "A". Nothing opens when the taxonomy tree is
    ''' empty.
    ''' </summary>
    Private Sub OnSearchKeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)

        If tgv_Taxonomy.Nodes.Count <= 0 Then
            Exit Sub
        End If

        Dim dgrf As Frm_NewSelectNode2013
        dgrf = New Frm_NewSelectNode2013
        dgrf.SendOption(_dataSet, CStr(WebTextBox1.Text), _dataSet.Tables(_Table_Relationship), "", _nodePaths)
        dgrf.txt_Search.Text = Chr(e.KeyValue)
        dgrf.Location = New Point(CInt(Me.Location.X), CInt(Me.Location.Y))
        Dim objAnswer As System.Windows.Forms.DialogResult
        objAnswer = dgrf.ShowDialog()
        With dgrf
            ' AppSettings.IsAutoSave, TemplateName and OutputFile carry the dialog's result. The
            ' flag is cleared at once and the other two are emptied after navigating, so a later
            ' key press never repeats an old selection.
            If AppSettings.IsAutoSave = True Then
                AppSettings.IsAutoSave = False

                ' NodeIndex maps the chosen name to the index path that SelectNodeByPath walks.
                Dim strSelectedString As String = CStr(Clean(NodeIndex.Item(AppSettings.TemplateName)))

                Try
                    Call SelectNodeByPath(strSelectedString, CStr(AppSettings.TemplateName))
                Catch ex As Exception
                    WriteErrorLog(ex)

                End Try
                AppSettings.TemplateName = ""
                AppSettings.OutputFile = ""

            End If
        End With
    End Sub

#End Region

    ''' <summary>
    ''' Puts the gray placeholder text back; ClearTextBox removes it and restores black text.
    ''' </summary>
    Private Sub LoadDefaultText(sender As System.Object, e As System.EventArgs)
        WebTextBox1.Text = "Search Field Detail"
        WebTextBox1.ForeColor = Color.Gray
    End Sub

    ''' <summary>
    ''' Saves the editor text to the current node in the column picked by the mode, then hides the
    ''' editor and save button. If the node's unique-reference tag lacks the narrative indicator,
    ''' the editor is cleared first, so an empty string is saved. Both modes test the
    ''' unique-reference tag.
    ''' </summary>
    Private Sub OnApplyTaxonomyClick(sender As Object, e As EventArgs)
        If tgv_Taxonomy.CurrentNode IsNot Nothing Then
            Dim strText As String
            If giNoteOrLineItem = GIVALUE_LINEITEM Then
                strText = ""
                Call CollectBookmarkNodes(tgv_Taxonomy.CurrentNode)

                If Clean(tgv_Taxonomy.CurrentNode.Tag(_COLUMN_UNIQUEREFERENCE)).Contains(_INDICATOR_Narrative) = False Then
                    HtmlEditor1.SetHtml("")
                    Call HtmlEditor1.GetHtml()
                    strText = Clean(Clean(HtmlEditor1.GetHtml()))
                Else
                    strText = Clean(Clean(HtmlEditor1.GetHtml()))

                End If

                tgv_Taxonomy.CurrentNode.Cells.Item(_COLUMN_DOCUMENTELEMENT).Value = strText

                ' An empty last argument is passed here, unlike the bookmark path, which passes
                ' "<_selectedIndex>_<bookmark name>".
                Call SaveNodeRecord(tgv_Taxonomy.CurrentNode, strText, CDbl(AppSettings.Current), "")

                btn_SaveData.Visible = False
                HtmlEditor1.Parent.Visible = False
                HtmlEditor1.Toolbar1.Visible = False

                Exit Sub
            Else
                strText = ""
                Call CollectBookmarkNodes(tgv_Taxonomy.CurrentNode)

                If Clean(tgv_Taxonomy.CurrentNode.Tag(_COLUMN_UNIQUEREFERENCE)).Contains(_INDICATOR_Narrative) = False Then
                    HtmlEditor1.SetHtml("")
                    Call HtmlEditor1.GetHtml()
                    strText = Clean(Clean(HtmlEditor1.GetHtml()))
                Else
                    strText = Clean(Clean(HtmlEditor1.GetHtml()))

                End If

                tgv_Taxonomy.CurrentNode.Cells.Item(_COLUMN_NOTESUNIQUEREFERENCE).Value = strText

                Call SaveNodeRecord(tgv_Taxonomy.CurrentNode, strText, CDbl(AppSettings.Original), "")

                btn_SaveData.Visible = False
                HtmlEditor1.Parent.Visible = False
                HtmlEditor1.Toolbar1.Visible = False

            End If

        End If
    End Sub

    ''' <summary>
    ''' Turns off protection on the active sheet after every sheet change.
    ''' </summary>
    Private Sub OnSpreadsheetChanged(sender As Object, e As AxOWC11.ISpreadsheetEventSink_SheetChangeEvent)
        Spreadsheet.ActiveSheet.Protection.Enabled = False
    End Sub

    ''' <summary>
    ''' Applies the stored splitter sizes: SplitContainer5 takes the configured distance and
    ''' SplitContainer2 is kept 2 pixels shorter. Then the left splitter distance is restored from
    ''' SaveArrangement.txt when that file exists.
    ''' </summary>
    Private Sub RestoreLayout()
        Try
            SplitContainer5.SplitterDistance = ManifestKeyHolder.GetInt(475556)
            SplitContainer2.SplitterDistance = SplitContainer5.SplitterDistance - 2

        Catch ex As Exception
            WriteErrorLog(ex)

        End Try
        _isBusy = False
        If FileIO.FileSystem.FileExists(Application.StartupPath & gstrReportTemplatePath & "SaveArrangement.txt") Then
            Dim strXML As StreamReader
            strXML = File.OpenText(Application.StartupPath & gstrReportTemplatePath & "SaveArrangement.txt")

            Dim strLine As String = readLineFromFile(strXML)
            ' The saved line is applied unless its checked value equals 133; CLng then parses it,
            ' so a non-numeric line raises an error here.
            If CInt(CheckEmptyField(strLine)) <> 133 Then
                SplitContainer1.SplitterDistance = CInt(CLng(strLine))
            End If

            CloseFile(strXML)
            CloseStreamWriter(strXML)

        End If

    End Sub

    Private Sub HandleNoOpClick(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' The timer is disabled before restoring, so the layout is restored only once per start of the
    ''' timer.
    ''' </summary>
    Private Sub OnTimerTick(sender As Object, e As EventArgs)
        Timer1.Enabled = False
        Call RestoreLayout()
    End Sub
End Class
