' The form loads files into embedded editors and links document bookmarks to nodes of a taxonomy
' tree grid. SendOption1 must run before sendoption, because it sets the two flags that decide
' whether a word-processing document or a spreadsheet is opened; ApplyDocumentFields also needs
' the first flag. A spreadsheet the editor cannot load is exported to a temp file and run as an
' external process. The code waits for that process, reloads the file it leaves behind and writes
' the file's bytes to the database row named by the document id. GetNodeFromPath and
' GetNodeByNumber use the same walk down the tree from a stored semicolon-separated index string.
Imports App
Imports BSXBRL.clsGeneral
Imports BSXBRL.clsGeneral.clsGeneral
Imports DevExpress.XtraRichEdit.API.Native

Partial Public Class Frm_Word
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The prior-year column is shown only when the settings ask for exactly one column; any other
    ''' count hides it.
    ''' </summary>
    Public Sub SetYearCol()
        If AppSettings.ColumnCount = 1 Then
            gen_ColumnVisibility(clm_priorPrvYear, True)
        Else
            gen_ColumnVisibility(clm_priorPrvYear, False)
        End If
    End Sub

    ''' <summary>
    ''' OpenType 0 turns auto-expand on and dirty off, which selects the document branch of
    ''' sendoption; any other value sets the reverse and selects the spreadsheet branch. The flags
    ''' are always set opposite, so one branch runs per call.
    ''' </summary>
    Public Sub SendOption1(ByVal OpenType As Integer)
        If OpenType = 0 Then
            _autoExpandEnabled = True
            _isDirty = False
        Else
            _autoExpandEnabled = False
            _isDirty = True
        End If
        General.gen_setWindowState(Me, FormWindowState.Normal)
    End Sub

    ''' <summary>
    ''' DocId becomes _currentRowIndex, which later serves as the bookmark-key prefix and as the row
    ''' id in the database update. Document errors are only logged, while spreadsheet errors are
    ''' shown in message boxes.
    ''' </summary>
    Public Sub sendoption(ByVal FilePath As String, ByVal DocId As Integer)
        Try
            If _autoExpandEnabled = True Then
                gen_Debug("Opening .doc file from within application")
                gen_EnableWait(WordEditor)

                ' The path is kept so that Refresh in PreviewClick can reopen the same file.
                _currentRowIndex = DocId
                _currentFilePath = FilePath
                Try
                    gen_Debug("File path is " & _currentFilePath)
                    Dim ss As Boolean = gen_OpenWordDocumentInDevEx(WordEditor, _currentFilePath)
                    gen_Debug("call to gen_openworddocumentindevex is done for path" & _currentFilePath)
                    _richDocument = gen_CurDcPg(WordEditor)
                    gen_Debug("wrdrange variable is now set to wrd1.ActiveDocument variable")
                    gen_Debug("Exiting openfile subroutine in frm_word")
                    RefreshDocument()
                Catch ex As Exception
                    gen_Debug("Word Doc Open Failed at - " & gen_GetMethodName(Me) & ex.Message & " : " & ex.StackTrace)
                End Try
                ' This lies outside the inner Try, so it runs even when opening the document
                ' failed.
                SaveBookmarksToDocument()
            ElseIf _isDirty = True Then
                gen_Debug("opening .xls file from within application")
                Try
                    _currentRowIndex = DocId
                    Try
                        ' If the editor loads the file, bb is True and the whole fallback below is
                        ' skipped; only docking and the wait cursor run.
                        Dim bb = gen_OpenSpreadSheetInDevEx(SpreadsheetEditor, FilePath)

                        Dim tt() As String = Nothing
                        Dim xp As String = String.Empty
                        Dim xr As String = String.Empty
                        Dim xng As String = String.Empty
                        If bb = False Then

                            Try
                                Dim Adj_FileName1 As String = FilePath
                                ' Takes the text after the last "~" and splits it on ".". For
                                ' "~report.xls" this gives "report". For "~a.report.xls" it gives
                                ' the second part, "report". A name with no "." throws here, and
                                ' the Catch below passes it on to the outer handler.
                                Dim tmp0 = Adj_FileName1.Split(New String() {"~"}, StringSplitOptions.None)
                                Dim tmp = tmp0.Last
                                Dim m0 = New String() {"."}
                                Dim m = tmp.Split(m0, StringSplitOptions.None)
                                If m.Count = 2 Then
                                    xng = m(0)
                                Else
                                    xng = m(1)
                                End If
                                Dim txx = IO.Path.GetFileName(FilePath)
                                SetExcelActiveSheetName(ExcelSpreadsheet, txx)
                                ExcelSpreadsheet.Export(gen_GetTempPath_User & "~" & xng & ".xls", OWC11.SheetExportActionEnum.ssExportActionNone, OWC11.SheetExportFormat.ssExportXMLSpreadsheet)
                                ' From here on, FilePath is the exported temp copy and not the
                                ' caller's file, so the launch and the final delete both act on
                                ' the copy.
                                FilePath = gen_GetTempPath_User & "~" & xng & ".xls"
                                SetExcelActiveSheetName(ExcelSpreadsheet, "")
                            Catch ex As Exception
                                Throw
                            End Try

                            ' The backslash split gives path segments. For "C:\a\b\c", tt(2) is
                            ' "b" and xr is "c". xp keeps the text after the last "." once "~"
                            ' becomes "."; for example, "x~y" gives "y".
                            tt = FilePath.Split("\"c)

                            ' A path that starts with "http:" has one segment fewer before the
                            ' file part, so xr comes from index 2 instead of 3.
                            If tt(0).Trim = "http:" Then
                                xp = Replace(tt(1), "~", ".").Substring(Replace(tt(1), "~", ".").LastIndexOf(".") + 1)
                                xr = tt(2)
                            Else
                                xp = Replace(tt(2), "~", ".").Substring(Replace(tt(2), "~", ".").LastIndexOf(".") + 1)
                                xr = tt(3)
                            End If

                            ' Deleting an old xr file first means the existence check after the
                            ' process has run can only find a file that process produced.
                            If IO.File.Exists(gen_ReplaceSpecChars(xr)) And tt(tt.Count - 1).Trim <> "http:" Then
                                IO.File.Delete(gen_ReplaceSpecChars(xr))
                                IO.File.Delete(gen_ReplaceSpecChars(xng))
                            End If
                            Dim p1 As New ProcessStartInfo
                            p1.WorkingDirectory = gen_GetTempPath_User & "Lib"
                            ' The quotes keep a path with spaces as one file name. The process
                            ' starts in the user's temp "Lib" folder.
                            p1.FileName = Chr(34) & cleanstg(FilePath) & Chr(34)
                            Dim p As New Process
                            p.StartInfo = p1
                            Dim chk4 As Boolean = p.Start()
                            ' Waiting blocks the form until the launched program exits. When Start
                            ' returns False, no new process was started and nothing is waited on.
                            If chk4 Then p.WaitForExit()
                            p.Close()

                            ' The database is updated only if the external step left the xr file
                            ' and the editor can open it.
                            If IO.File.Exists(gen_ReplaceSpecChars(xr)) = True Then
                                If gen_OpenSpreadSheetInDevEx(SpreadsheetEditor, gen_ReplaceSpecChars(xr)) = True Then
                                    ' The parameters go on the shared dbCommand, which is
                                    ' serialised and sent with the SQL text. @imagename1 fills
                                    ' both columns with the same file bytes, and the row id is
                                    ' quoted straight into the SQL. PicPath uses 1-based Mid with
                                    ' a 0-based LastIndexOf, so +2 starts just after the last "~":
                                    ' for "ab~cd", LastIndexOf is 2, Mid starts at 4 and gives
                                    ' "cd".
                                    Dim cmd As OleDbCommand = dbCommand
                                    Dim Efile() As Byte = IO.File.ReadAllBytes(gen_ReplaceSpecChars(xr))
                                    Dim p_name As OleDbParameter = cmd.Parameters.AddWithValue("fileName", gen_ReplaceSpecChars(xr))
                                    Dim p_pic As OleDbParameter = cmd.Parameters.AddWithValue("PicPath", Mid(gen_ReplaceSpecChars(xr), gen_ReplaceSpecChars(xr).LastIndexOf("~") + 2))
                                    Dim p_pic1 As OleDbParameter = cmd.Parameters.AddWithValue("imagename1", Efile)
                                    Dim p_pic2 As OleDbParameter = cmd.Parameters.AddWithValue("editFlag", "1")
                                    _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, gen_GetTempPath_User, 0)
                                    Dim x As Int32 = CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, "update [renletix_rpt_Module] set [HtmlUploadInGrid]=@imagename1,fileimage=@imagename1 where id=" & gen_AppendQuotes(_currentRowIndex), AppSettings.ConnectionStatus, gen_ObjectToByteArray(cmd)))

                                End If

                                ' The temp export is removed once it is no longer needed; a failed
                                ' delete is ignored.
                                Try
                                    If IO.File.Exists(FilePath) = True Then
                                        IO.File.Delete(FilePath)
                                    End If
                                Catch ex As Exception
                                End Try
                            End If
                        End If
                        ' This runs whether the editor loaded the file at once or the fallback
                        ' ran.
                        gen_SetDock(SpreadsheetEditor, 5)
                        gen_EnableWait(SpreadsheetEditor)
                    Catch ex As Exception
                        Dim rt1 = gen_MsgBox("Failed to Open Excel File : " & ex.Message)
                    End Try
                Catch ex As Exception
                    Dim rt1 = gen_MsgBox("Opening Excel File Error : " & ex.Message)
                End Try
            End If

        Catch ex As Exception
            gen_Debug("Failed at - " & gen_GetMethodName(Me) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each NodeExpanding switches between two layouts tracked by _isLoaded: the first shows
    ''' HtmlEditor1 and moves the grid to (3,38), the next hides the editor and moves the grid back
    ''' to (0,0). The grid ends with dock value 5 in both cases. Errors are swallowed.
    ''' </summary>
    Private Sub ToggleTaxonomyPanel(ByVal e As Object, ByVal f As System.EventArgs) Handles tgv_Taxonomy.NodeExpanding
        Try
            If _isLoaded = False Then
                General.gen_SetHidden(HtmlEditor1, False)
                gen_SetDock(tgv_Taxonomy, 2)
                SetLocation(tgv_Taxonomy, New Point(3, 38))
                gen_SetDock(tgv_Taxonomy, 5)
                _isLoaded = True
            Else
                gen_SetHidden(HtmlEditor1, True)
                gen_SetDock(tgv_Taxonomy, 0)
                SetLocation(tgv_Taxonomy, New Point(0, 0))
                gen_SetDock(tgv_Taxonomy, 5)
                _isLoaded = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling the dialog does nothing and errors are ignored. The chosen path is not stored in
    ''' _currentFilePath, so Refresh in PreviewClick still reopens the file that sendoption opened.
    ''' </summary>
    Private Sub BrowseForFile()

        Try
            Dim [OF] As OpenFileDialog = gen_OpenFileDialog()
            SetObjectName([OF], "Word_UpOF")
            SetToolTips([OF], "Open Word File")
            Dim tpFileName As String = ""
            If gen_ShowDialog([OF]) = DialogResult.OK Then
                tpFileName = gen_GetFileName([OF])
                Dim ss As Boolean = gen_OpenWordDocumentInDevEx(WordEditor, tpFileName)

                _richDocument = gen_CurDcPg(WordEditor)
                RefreshDocument()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The button caption picks the mode. In Preview mode, each NodeList key is padded with spaces
    ''' and has "~" turned into "_", so "a~b" is searched as " a_b ". Every match is then replaced
    ''' with the value in column 2. Text is read once before the loop, so replacements do not change
    ''' later containment checks.
    ''' </summary>
    Private Sub PreviewClick(ByVal e As Object, ByVal f As System.EventArgs)
        Try
            If gen_GetText(btn_preview) = "Preview" Then
                Dim Text As String = _wordDocument.Content.Text
                Dim ErrMsg As String = ""
                gen_SetProgress(0, NodeList.Count)
                For i = 0 To NodeList.Count - 1
                    Dim cmd As Boolean = CStr(NodeList(i).ItemArray(3).ToString).Contains("-1")
                    gen_ProgressStep("Updating document values", 1, 1)
                    If CleanText(Text).Contains((" " & NodeList(i).Item(1).ToString.Trim.Replace("~", "_") & " ").ToString) Then
                        Try
                            _wordDocument.Content.Find.Execute(FindText:=" " & NodeList(i).Item(1).ToString.Trim.Replace("~", "_") & " ", MatchCase:=True, Wrap:=Word.WdFindWrap.wdFindContinue, ReplaceWith:=NodeList(i).Item(2), Replace:=Word.WdReplace.wdReplaceAll)
                        Catch ex As Exception
                            ' The names of keys whose replace threw are joined with no separator
                            ' and shown in one message.
                            ErrMsg = ErrMsg & NodeList(i).Item(1).ToString
                        End Try
                    End If
                Next

                If cleanstg(ErrMsg) <> "" Then  'If bookmark not found then
                    Dim rt1 = gen_MsgBox(ErrMsg)
                End If

                gen_EnableWait()   'disable the wait cursor
            ElseIf gen_GetText(btn_preview) = "Refresh" Then
                Try
                    Dim ss As Boolean = gen_OpenWordDocumentInDevEx(WordEditor, _currentFilePath)
                    _richDocument = gen_CurDcPg(WordEditor)
                    RefreshDocument()
                Catch ex As Exception
                End Try
                ToggleFinancialPanel(e, f)
                ToggleTaxonomyPanel2(e, f)
                gen_SetText(btn_preview, "Preview")
            End If
        Catch ex As Exception
            gen_EnableWait()   'disable the wait cursor in case of error
        End Try
    End Sub

    Private Sub SkipHandler(ByVal e As Object, ByVal f As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Bookmarks other than "_GoBack" whose names contain "_" are looked up in rpm_bookmarks under
    ''' the key "DocId_name" to find a stored node path. Without auto-expand, only a warning is
    ''' shown.
    ''' </summary>
    Private Sub ApplyDocumentFields(ByVal e As Object, ByVal f As System.EventArgs)
        If _autoExpandEnabled = True Then
            Try
                For i = 0 To _richDocument.Bookmarks.Count - 1
                    If _richDocument.Bookmarks(i).Name <> "_GoBack" Then
                        If cleanstg(dotVW(_richDocument.Bookmarks(i).Name)) <> "" And cleanstg(dotVW(_richDocument.Bookmarks(i).Name)).Contains("_") Then
                            Dim o As String = ""
                            If AsDataSet(AppSettings.ExportData).Tables("rpm_bookmarks").Select("bkey='" & _currentRowIndex & "_" & cleanstg(dotVW(_richDocument.Bookmarks(i).Name)) & "'").Length > 0 Then
                                o = CStr(AsDataSet(AppSettings.ExportData).Tables("rpm_bookmarks").Select("bkey='" & _currentRowIndex & "_" & cleanstg(dotVW(_richDocument.Bookmarks(i).Name)) & "'")(0)("npath"))
                                If cleanstg(o) <> "" Then
                                    Dim s As AdvancedDataGridView.TreeGridNode = GetNodeFromPath(o)
                                    If s IsNot Nothing Then
                                        Dim w As String = ""
                                        ' The bookmark range is copied to the clipboard and pasted
                                        ' into the emptied HTML editor with a Ctrl+V keystroke.
                                        ' The editor must have focus first, and SendWait returns
                                        ' only after the keystroke is handled.
                                        _richDocument.Copy(CType(_richDocument.Bookmarks(i), DocumentRange))
                                        If cleanstg(dotVW(Clipboard.GetText())) <> "" Then
                                            HtmlEditor1.BodyHtml = ""
                                            HtmlEditor1.Focus()
                                            SendKeys.SendWait("^v")
                                            ' When the node's column 1 contains "text", plain text
                                            ' is kept; otherwise the HTML markup is kept.
                                            If CleanText(CStr(dotVW(s)(1))).Contains(CleanText("text")) Then
                                                w = cleanstg(dotVW(HtmlEditor1.BodyText))
                                            Else
                                                w = cleanstg(dotVW(HtmlEditor1.BodyHtml))
                                            End If
                                        Else
                                            ' Empty clipboard text ends the whole method, so the
                                            ' bookmarks after it and the save at the end do not
                                            ' run.
                                            Exit Sub
                                        End If
                                        s.Cells(4).Value = w
                                        ' The value goes in cell 4 and is recorded under the key
                                        ' DocId_bookmarkName; for example, DocId 7 and bookmark
                                        ' "a_b" give "7_a_b".
                                        BuildNodeKey(s, w, AppSettings.Original, _currentRowIndex & "_" & _richDocument.Bookmarks(i).Name)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' The results are saved once, after all bookmarks have been processed.
                SaveDocumentToDatabase(Nothing, Nothing)
            Catch ex As Exception
            End Try
        Else
            Dim rt = gen_MsgBox("Add-in is integrated with Microsoft Word. Please use Doc Upload Option for uploading document.", "Warning Message!")
        End If
    End Sub

    ''' <summary>
    ''' NodePaths maps a path to a ";"-separated index string. The loop reads from the last element
    ''' backwards in steps of 2. For {"a","1","b","3"}, it takes root node 3 and then that node's
    ''' child 1, skipping "b" and "a". An index out of range throws and is caught, and the node is
    ''' returned only if its display value equals ActPth.
    ''' </summary>
    Public Function GetNodeFromPath(ActPth As String) As AdvancedDataGridView.TreeGridNode
        Dim n = dotstg(NodePaths, ActPth)
        If n Is Nothing Then
            Return Nothing
        End If

        Dim p = CleanStringA(n).Split(";")

        Dim cnt As AdvancedDataGridView.TreeGridNode = Nothing
        Try
            For i = p.Count - 1 To 0 Step -2
                If CleanText(dotVW(p(i))) <> "" Then
                    If Not cnt Is Nothing Then
                        cnt = cnt.Nodes(CInt(dotdbl(p(i))))
                    Else
                        cnt = tgv_Taxonomy.Nodes(CInt(dotdbl(p(i))))
                    End If
                End If
            Next
        Catch ex As Exception
        End Try

        If dotVW(cnt) = ActPth Then
            Return cnt
        Else
            Return Nothing
        End If
    End Function

    Private Sub RefreshDocument()

    End Sub

    ''' <summary>
    ''' This is the same index walk, keyed by the avalue of the first rpm_docuv row for this docno.
    ''' It has no Try, so a bad index throws to the caller. The node is accepted only if its item
    ''' value equals DcNo.
    ''' </summary>
    Private Function GetNodeByNumber(DcNo As Double) As AdvancedDataGridView.TreeGridNode


        Dim n = dotstg(_elementLookup, rndo((row_dtbl(ref_dtbl(AsDataSet(AppSettings.ExportData), "select avalue from @rpm_docuv where docno=" & DcNo))(0)), "avalue"))
        If n Is Nothing Then
            Return Nothing
        End If

        Dim p = CleanStringA(n).Split(";")

        Dim cnt As AdvancedDataGridView.TreeGridNode = Nothing

        For i = p.Count - 1 To 0 Step -2
            If CleanText(dotVW(p(i))) <> "" Then
                If Not cnt Is Nothing Then
                    cnt = cnt.Nodes(CInt(dotdbl(p(i))))
                Else
                    cnt = tgv_Taxonomy.Nodes(CInt(dotdbl(p(i))))
                End If
            End If
        Next

        If gnsi(dotVW(cnt)).ItemValue = DcNo Then
            Return cnt
        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' A name already in rpm_taxonomy after normalising counts as a duplicate. Under a dimension
    ''' node, the sibling check also covers the current node, so any node with the same cell 0 and a
    ''' filled cell 2 triggers the message. On an error the name counts as not a duplicate.
    ''' </summary>
    Private Function IsDuplicateNode(ByVal e As String) As Boolean
        Try
            If AsDataSet(AppSettings.ExportData).Tables("rpm_taxonomy").Select("element='" & ToStr(TextConverter.Normalize(e)) & "'").Length > 0 Then
                Return True
            End If
            If CleanText(CStr(dotVW(tgv_Taxonomy.CurrentNode)(1))).Contains(CleanText("dimension")) Then
                For Each i As AdvancedDataGridView.TreeGridNode In tgv_Taxonomy.CurrentNode.Parent.Nodes
                    If i.Cells(0).Value = tgv_Taxonomy.CurrentNode.Cells(0).Value Then
                        If cleanstg(dotVW(i.Cells(2).Value)) <> "" Then
                            Dim dtt As DialogResult = gen_MsgBox("Element already exists : " & CStr(i.Cells(2).Value) & ".")
                            Return True
                        End If
                    End If
                Next
            End If
            Return False
        Catch ex As Exception
            gen_Debug("Duplicate check failed : " & ex.Message)
            Return False
        End Try
    End Function
End Class
