' Loads and saves the note text held in the txt_Html editor, and builds the AccountTree grid from
' database results. ImportWordDocument decrypts the note file kept for the company and accounting
' cycle into the editor. When there is no such file, it lets the user pick a Word or RTF document,
' which Word automation opens, copies and saves as a temporary RTF that is converted to HTML.
' SaveOnClose writes the editor body back to the same encrypted path and keeps a .bak copy so that
' a failed write can be rolled back. FillTree fills _dataSet with several tables and adds one root
' node per non-editable row, giving each node its own copies of the template tables that
' InitializeTables creates.
Imports WPP = Microsoft.Office.Interop.Word
Imports RemoteClass
Imports System.IO
Imports System.Data.OleDb
Imports AdvancedDataGridView
Imports App

Partial Public Class frm_NewTagging1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes one of two paths, chosen by whether the encrypted note file exists. Both paths end by
    ''' closing the wait form, enabling btn_Act and btn_Save, and resetting WebCombo1. Errors are
    ''' shown in a message box and are not rethrown.
    ''' </summary>
    Private Sub ImportWordDocument()
        Try
            Try
                htmlControl.SetDesignMode(txt_Html, True)
                ' The company folder must exist before anything is read from or written to it,
                ' including the temporary NT.RTF below.
                If (Not Directory.Exists(GetAppDataDir() & AppSettings.CompanyId) = True) Then
                    Dim dirCre As DirectoryInfo = Directory.CreateDirectory(GetAppDataDir() & AppSettings.CompanyId)
                End If
                Dim XbrlClass As New ReadEncFile
                Dim StrVal As String
                ' A stored note takes priority over a fresh import, so once a note has been saved,
                ' the Word dialog is skipped.
                If File.Exists(GetAppDataDir(AppSettings.CompanyId, AccCycle, True)) = True Then
                    Try
                        AppSettings.WaitForm = New frm_wait
                        ShowWaitForm(AppSettings.WaitForm)
                        StopWaitFormThread()
                        StrVal = XbrlClass.EncRead(GetAppDataDir(AppSettings.CompanyId, AccCycle, True))
                        HtmlLoad.ApplyInHtml1(txt_Html, StrVal)
                        DirNotat.LoadNotatRft()
                    Catch ex As Exception
                        Dim DR As DialogResult = MessageBox.Show(FillExceptionMessage(ex))
                    End Try
                Else
                    ' Word is started before the dialog opens, so each exit below, including a
                    ' cancelled dialog, has to quit it.
                    Dim wrdApp As WPP.Application = New WPP.Application
                    Dim wrdDoc As WPP.Document
                    Dim Ofd As OpenFileDialog = GetApplicationFile()
                    SetFileProperty(Ofd, "Browse Word Document")
                    SetFilter(Ofd, "Rich Text Format file(.RTF)|*.rtf| Word Document|*.doc;*.docx| All files |*.*")
                    Dim FileName As String = ""
                    If ShowFileDialog(Ofd) = DialogResult.OK Then
                        FileName = GetFullFileName(Ofd)
                    Else
                        ' On cancel, Word is quit and any current wait form is closed before
                        ' leaving. The Quit and CloseWaitForm failures are ignored so that the
                        ' exit always happens.
                        Try
                            wrdApp.Quit()
                        Catch ex As Exception
                        End Try
                        Try
                            CloseWaitForm(AppSettings.WaitForm)
                        Catch ex As Exception
                        End Try
                        Exit Sub
                    End If

                    AppSettings.WaitForm = New frm_wait
                    ShowWaitForm(AppSettings.WaitForm)
                    StopWaitFormThread()
                    Dim wrdFileName As Object = FileName
                    Dim wrsOnLoad As WPP.Documents = wrdApp.Documents
                    Try
                        ' Selecting the whole story and copying it puts the document on the
                        ' clipboard. The format test below then reads it back from there.
                        wrdDoc = wrsOnLoad.Open(wrdFileName)
                        FileName = wrdFileName
                        With wrdDoc
                            .ActiveWindow.Selection.WholeStory()
                            .ActiveWindow.Selection.Copy()
                        End With
                    Catch exOpen As Exception
                        ' If opening or copying fails, Word is shut down here. Throw then passes
                        ' the error to the outer handler, which reports it and closes the wait
                        ' form.
                        Try
                            If wrdDoc IsNot Nothing Then wrdDoc.Close(WPP.WdSaveOptions.wdDoNotSaveChanges)
                        Catch ex1 As Exception
                        End Try
                        Try
                            wrdApp.Quit()
                            Dim io1 = System.Runtime.InteropServices.Marshal.ReleaseComObject(wrdApp)
                        Catch ex2 As Exception
                        End Try
                        Throw
                    End Try

                    Dim ObjData As IDataObject
                    ObjData = Clipboard.GetDataObject()
                    ' The editor is cleared before new content arrives, so a failed conversion
                    ' leaves it empty rather than holding the previous note.
                    HtmlLoad.ApplyInHtml1(txt_Html, "")
                    htmlControl.SetDesignMode(txt_Html, True)

                    ' The conversion path is taken only when CompareVal returns 1 for the
                    ' clipboard's format list against the RTF format name. Any other result resets
                    ' the editor and discards the document.
                    If CompareVal(ObjData.GetFormats, DataFormats.Rtf) = 1 Then
                        Try
                            ' Word writes the document as NT.RTF in the company folder. Word must
                            ' be closed and its COM objects released before ConvertHTMLto reads
                            ' that file.
                            wrdDoc.SaveAs(GetAppDataDir() & AppSettings.CompanyId & "\NT.RTF", WPP.WdSaveFormat.wdFormatRTF)
                            wrdDoc.Close(WPP.WdSaveOptions.wdDoNotSaveChanges)
                            wrdApp.Quit()
                            Try
                                Dim io = System.Runtime.InteropServices.Marshal.ReleaseComObject(wrdDoc)
                                Dim io1 = System.Runtime.InteropServices.Marshal.ReleaseComObject(wrdApp)
                            Catch ex As Exception
                            End Try
                            SetStyled(txt_Html, ConvertHTMLto(GetAppDataDir() & AppSettings.CompanyId & "\NT.RTF"))
                            htmlControl.SetDesignMode(txt_Html, False)
                        Catch ex As Exception
                            ' A failed conversion leaves a freshly initialised, empty editor in
                            ' design mode, and Word is still shut down.
                            htmlControl.SetDesignMode(txt_Html, True)
                            HtmlLoad.ApplyInHtml1(txt_Html, "")
                            InitializeHtml(txt_Html)
                            htmlControl.SetDesignMode(txt_Html, True)
                            Try
                                wrdDoc.Close(WPP.WdSaveOptions.wdDoNotSaveChanges)
                                wrdApp.Quit()
                                Try
                                    Dim io = System.Runtime.InteropServices.Marshal.ReleaseComObject(wrdDoc)
                                    Dim io1 = System.Runtime.InteropServices.Marshal.ReleaseComObject(wrdApp)
                                Catch ex1 As Exception
                                End Try
                            Catch excs As Exception
                            End Try
                        End Try
                    Else
                        htmlControl.SetDesignMode(txt_Html, True)
                        HtmlLoad.ApplyInHtml1(txt_Html, "")
                        InitializeHtml(txt_Html)
                        htmlControl.SetDesignMode(txt_Html, True)
                        Try
                            wrdDoc.Close(WPP.WdSaveOptions.wdDoNotSaveChanges)
                            wrdApp.Quit()
                            Try
                                Dim io = System.Runtime.InteropServices.Marshal.ReleaseComObject(wrdDoc)
                                Dim io1 = System.Runtime.InteropServices.Marshal.ReleaseComObject(wrdApp)
                            Catch ex As Exception
                            End Try
                        Catch ex As Exception
                        End Try
                    End If
                    ' The temporary RTF is removed on every branch that reaches here; if it is
                    ' missing or locked, the failure is ignored.
                    Try
                        DeleteFile(GetAppDataDir() & AppSettings.CompanyId & "\NT.RTF")
                    Catch ex As Exception
                    End Try
                End If
                htmlControl.SetDesignMode(txt_Html, False)
                Setenable(btn_Act, True)
                Setenable(btn_Save, True)
            Catch ex As Exception
                Dim DR As DialogResult = MessageBox.Show(FillExceptionMessage(ex))
            End Try
            Try
                CloseWaitForm(AppSettings.WaitForm)
            Catch ex As Exception
            End Try
        Catch ex As Exception
            Dim DR As DialogResult = MessageBox.Show(FillExceptionMessage(ex))
        End Try

        ' _treeFilled is set just before it is tested, so WebCombo1 is always shown and reset to
        ' its default entry 2 unless those calls throw.
        _treeFilled = True
        Try
            If _treeFilled = True Then
                web_SetVisible(WebCombo1, True)
                Call default_WebCombo(WebCombo1, 2)
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the form closes. It saves only when AccountTree has nodes, but disposes the form
    ''' in every case.
    ''' </summary>
    Private Sub SaveOnClose(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If AccountTree.Nodes.Count <> 0 Then
            Dim NotePath As String = GetAppDataDir(AppSettings.CompanyId, AccCycle, True)
            ' The backup path is the note path with ".bak" appended, so a note at X is copied to
            ' X.bak.
            Dim BakPath As String = NotePath & ".bak"
            Dim Backed As Boolean = False
            Try
                If (Not Directory.Exists(GetAppDataDir() & AppSettings.CompanyId) = True) Then
                    Dim dirCre As DirectoryInfo = Directory.CreateDirectory(GetAppDataDir() & AppSettings.CompanyId)
                End If
                ' The old note is copied to the backup before it is deleted. Backed records that
                ' there is something to restore if EncWrite fails.
                If File.Exists(NotePath) Then
                    File.Copy(NotePath, BakPath, True)
                    Backed = True
                    DeleteFile(NotePath)
                End If
                Dim XbrlClass As New ReadEncFile
                Dim StrVal As Object

                ' The editor body is written in encrypted form to the path that ImportWordDocument
                ' reads. The backup is dropped only after this write succeeds.
                StrVal = XbrlClass.EncWrite(NotePath, htmlControl.GetBody(txt_Html))
                If Backed Then File.Delete(BakPath)
            Catch ex As Exception
                ' On failure, the backup is copied back over the note path and then deleted,
                ' leaving the previous note in place. The user is then asked to save.
                Try
                    If Backed Then
                        File.Copy(BakPath, NotePath, True)
                        File.Delete(BakPath)
                    End If
                Catch ex1 As Exception
                End Try
                Dim dr As DialogResult = MessageBox.Show("Please Save Note ")
            End Try
        End If
        Dispose(True)

    End Sub

    ''' <summary>
    ''' Enter with non-empty editor text runs OnCellClick first. Because the second If is separate,
    ''' the same Enter also runs one of the tree actions.
    ''' </summary>
    Private Sub HandleKeyDown(sender As Object, e As KeyEventArgs) Handles AccountTree.KeyDown
        Try

            ' Plain And evaluates GetBodyText on every key press, not only on Enter.
            If e.KeyValue = Keys.Enter And htmlControl.GetBodyText(txt_Html) <> "" Then

                OnCellClick(Nothing, Nothing)

            End If

            ' AndAlso reads the current node's cells only for Enter. With no current node, Enter
            ' raises an exception that is swallowed.
            If e.KeyCode = Keys.Enter AndAlso CStr(SessionState.Clean(AccountTree.CurrentNode.Cells.Item(0).Value)) <> "" Then
                Call ResetTagCell(sender, Nothing)

            ElseIf e.KeyCode = Keys.Enter AndAlso CStr(SessionState.Clean(AccountTree.CurrentNode.Cells.Item(1).Value)) <> "" Then
                Call OnTreeDataChanged(sender, Nothing)
            ElseIf e.KeyCode = Keys.Enter Then
                OpenPropertiesForm(sender, Nothing)
            ElseIf e.Control = True And e.Shift = True And e.KeyCode = Keys.V Then
                If CanPasteLink(txt_Html) Then
                    htmlControl.SetDesignMode(txt_Html, True)
                Else
                    htmlControl.SetDesignMode(txt_Html, False)
                End If
            ElseIf e.Control = True And e.KeyCode = Keys.Z Then
                ExpandAllNodes(AccountTree.CurrentNode)
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Prepares the form and, when a stored note exists, loads it. Errors are ignored silently.
    ''' </summary>
    Private Sub LoadForm(sender As Object, e As EventArgs) Handles Me.Load
        Try
            htmlControl.SetDesignMode(HtmlEditorControl1, True)
            SetText(WebTextBox1, Application.ProductVersion)
            SetWindowState(Me, FormWindowState.Maximized)
            InitializeTables()
            ' Because the file exists here, ImportWordDocument's own existence test normally picks
            ' the decrypt branch, and no Word dialog opens on load.
            If File.Exists(GetAppDataDir(AppSettings.CompanyId, AccCycle, True)) Then

                ImportWordDocument()

            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Builds the schemas that FillTree copies into each node: a six-column _sourceTable and a
    ''' two-column DtDel, each with a copy of itself.
    ''' </summary>
    Private Sub InitializeTables()
        Try
            _sourceTable = CreateTable()
            Dim colDescription As DataColumn = _sourceTable.Columns.Add("Description", GetType(String))
            Dim colHierarchyLevel As DataColumn = _sourceTable.Columns.Add("HierarchyLevel", GetType(String))
            Dim colGroupingId As DataColumn = _sourceTable.Columns.Add("GroupingId", GetType(String))
            Dim colIsEditable As DataColumn = _sourceTable.Columns.Add("IsEditable", GetType(String))
            Dim colCreator As DataColumn = _sourceTable.Columns.Add("Creator", GetType(String))
            Dim colCreationDate As DataColumn = _sourceTable.Columns.Add("CreationDate", GetType(String))
            CloseTable(_sourceTable)
            ' Each copy is made after its columns are added, so the copy has the same schema.
            _sourceCopy = CopyTable(_sourceTable)
            CloseTable(_sourceCopy)
            DtDel = CreateTable()
            Dim colDelDescription As DataColumn = DtDel.Columns.Add("Description", GetType(String))
            Dim colDelIsEditable As DataColumn = DtDel.Columns.Add("IsEditable", GetType(String))
            CloseTable(DtDel)
            PrevDtDel = CopyTable(DtDel)
            CloseTable(PrevDtDel)
        Catch ex As Exception
            Dim DR As DialogResult = MessageBox.Show(FillExceptionMessage(ex))
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds AccountTree from the database, either the live connection or, when offline, the
    ''' report backup. Focus then moves to MoveFocusToNode if one is pending.
    ''' </summary>
    Public Sub FillTree()

        ' An existing wait form is reused; a new one is created only when none is showing.
        If CheckWaitForm(AppSettings.WaitForm) = True Then
            Dim ClWait As Boolean = TryCloseDynWaitForm(AppSettings.WaitForm)
            AppSettings.WaitForm.Refresh()
            StopWaitFormThread()
        Else
            AppSettings.WaitForm = New frm_wait

            ShowWaitForm(AppSettings.WaitForm)
            AppSettings.WaitForm.Refresh()
            StopWaitFormThread()

        End If
        ' Rows and nodes are cleared first, so calling this again replaces the tree instead of
        ' appending to it.
        _sourceTable.Rows.Clear()
        AccountTree.Nodes.Clear()

        If AppSettings.IsOffline = False Then
            _connectionString = AppSettings.ConnectionString
        Else

            _connectionString = AppSettings.ReportBackupName
        End If
        _connectionString = GetDir(_connectionString, AppSettings.CompanyId, StrDirSma)
        Try

            _command = GetDbCom(StrQueCapt)
            SetComType(_command, CommandType.StoredProcedure)

            _dataSet = CreateDs()

            ' Each GetDataSet call is preceded by InitialiseConn with its own number: 4, 0, 3, 7,
            ' 5 and 6, in call order. Together they fill the tables StrCapit, StrCapitalY1,
            ' CapitalXb, Formula, Grouping and CustomColumn in _dataSet.
            _remoteServer.InitialiseConn(AppSettings.Connection, _connectionString, AppPass, 4)

            _remoteServer.GetDataSet(AppSettings.Connection, StrQueCapt, AppSettings.ConnectionStatus, _dataSet, StrCapit)

            _remoteServer.InitialiseConn(AppSettings.Connection, _connectionString, AppPass, 0)
            _remoteServer.GetDataSet(AppSettings.Connection, StrAdtAll, AppSettings.ConnectionStatus, _dataSet, StrCapitalY1)
            _remoteServer.InitialiseConn(AppSettings.Connection, _connectionString, AppPass, 3)


            _remoteServer.GetDataSet(AppSettings.Connection, "adt_CapitalDetailTransDtl_SelAllNew", AppSettings.ConnectionStatus, _dataSet, "CapitalXb")
            _remoteServer.InitialiseConn(AppSettings.Connection, _connectionString, AppPass, 7)
            _remoteServer.GetDataSet(AppSettings.Connection, "adt_CapitalDetailMaster_SelAll", AppSettings.ConnectionStatus, _dataSet, "Formula")
            _remoteServer.InitialiseConn(AppSettings.Connection, _connectionString, AppPass, 5)


            _remoteServer.GetDataSet(AppSettings.Connection, "adt_Grouping_SelAll", AppSettings.ConnectionStatus, _dataSet, "Grouping")
            _remoteServer.InitialiseConn(AppSettings.Connection, _connectionString, AppPass, 6)
            _remoteServer.GetDataSet(AppSettings.Connection, "adt_CustomColumn_Sel", AppSettings.ConnectionStatus, _dataSet, "CustomColumn")
            Call CloseConnection(_connection)
            _command = Nothing


        Catch ex As Exception
            ' A fetch error is recorded in _errorFlag and ConnectionStatus instead of being shown.
            ' Tree building then continues from whatever _dataSet holds.
            _errorFlag = 1
            _command = Nothing
            AppSettings.ConnectionStatus = GetExceptionDetail(ex)
        End Try

        ' Only rows whose IsEditable is 'No' become root nodes. Their children are added by
        ' PopulateTree.
        Dim FormulaDtar() As DataRow = FilterDataRow(SelDt(_dataSet, StrCapit), "IsEditable='No'")

        For Each DR As DataRow In FormulaDtar

            Dim NewNd As TreeGridNode = AccountTree.Nodes.Add("")
            Dim ItemNd As TreeGridNode = NewNd
            ' This WinForms TreeNode is never added to a tree. It only carries the stripped
            ' caption and the name that is written to the StrThreeSale cell.
            Dim NewWebTre As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode()
            SetText(NewWebTre, StripPrefix(GColVal(DR, StrCaptName)))
            SetName(NewWebTre, GetNodeName(NewWebTre))
            ItemNd.DefaultCellStyle = New DataGridViewCellStyle()

            ' The node's object list receives, in this order: Description, a copy of _sourceTable,
            ' PointerVal twice, and a copy of _sourceCopy. LfrCC and LfrDt4 hold the positions of
            ' the two tables.
            GetObjTable(ItemNd).Add(GColVal(DR, "Description"))
            NewWebTre.ToolTipText = GColVal(DR, "Description")
            NewWebTre.ImageIndex = 4
            ItemNd.ImageIndex = 4
            Dim DtLoadNew As DataTable = CreateTable()
            DtLoadNew = CopyTable(_sourceTable)
            Dim Dt4Cc As DataTable = CreateTable()
            Dt4Cc = CopyTable(_sourceCopy)
            Dim LfrCC As Integer = CType(GetObjTable(ItemNd), ArrayList).Add(DtLoadNew)
            GetObjTable(ItemNd).Add(GColVal(DR, "PointerVal"))
            GetObjTable(ItemNd).Add(GColVal(DR, "PointerVal"))
            Dim LfrDt4 As Integer = CType(GetObjTable(ItemNd), ArrayList).Add(Dt4Cc)
            Try
                SetVal(Wd(ItemNd.Cells, StrThreeSale), GetName(NewWebTre))
            Catch ex As Exception
            End Try
            ItemNd.ImageIndex = 3
            ' The WebCombo1 selection decides the fourth argument of PopulateTree. DownActivity
            ' selects TitleChange, DownXBRLChild selects GroupingID, DownConOuttoIndChange selects
            ' Note, and anything else selects IsEditable.
            If CompareVal(GetWebCombo(WebCombo1), DownActivity) = 0 Then

                PopulateTree(DR, ItemNd, SelDt(_dataSet, StrCapit), TitleChange)

            ElseIf CompareVal(GetWebCombo(WebCombo1), DownXBRLChild) = 0 Then

                PopulateTree(DR, ItemNd, SelDt(_dataSet, StrCapit), GroupingID)

            ElseIf CompareVal(GetWebCombo(WebCombo1), DownConOuttoIndChange) = 0 Then

                PopulateTree(DR, ItemNd, SelDt(_dataSet, StrCapit), Note)

            Else

                PopulateTree(DR, ItemNd, SelDt(_dataSet, StrCapit), IsEditable)

            End If
        Next

        Dim ExB As Boolean
        ' Only the first root is expanded, and only when the tree is not empty.
        If AccountTree.Nodes.Count <> 0 Then ExB = AccountTree.Nodes(0).Expand()

        CloseWaitForm(AppSettings.WaitForm)

        Try


            ' MoveFocusToNode is reset after use, so a requested focus is applied once.
            If MoveFocusToNode <> 0 Then
                Call FocusNode(MoveFocusToNode)
                ExB = AccountTree.CurrentNode.Expand()
                MoveFocusToNode = 0

            End If
        Catch ex As Exception
            Dim DR As DialogResult = MessageBox.Show(FillExceptionMessage(ex))
        End Try

    End Sub
    ''' <summary>
    ''' If e passes CountFirstCharac for StrInvCma, returns the text after the position GStrLn
    ''' reports. Because Mid is 1-based, a position of 3 keeps characters 4 onward. Otherwise e is
    ''' returned unchanged.
    ''' </summary>
    Private Function StripPrefix(e As String) As String
        Dim PV As String

        If CountFirstCharac(e, StrInvCma) Then
            PV = Mid(e, GStrLn(e, StrInvCma) + 1)
        Else
            PV = e
        End If
        Return PV
    End Function
    ''' <summary>
    ''' Uses three GlVal readings: the whole string, the head up to GStrLn's "(" position, and the
    ''' tail from that position. The result is the head value, moved one step up when the whole
    ''' value is at least 0, or one step down when it is negative, but only if the tail value is not
    ''' negative.
    ''' </summary>
    Private Function ParseAmount(e As String) As Double

        Dim PV As Double
        ' With ItemCount 3 or 4 the step is 1: a head of 12 with whole and tail both at least 0
        ' gives 13.
        If AppSettings.ItemCount = 3 Or AppSettings.ItemCount = 4 Then
            If CountFirstCharac(e, "(") Then
                If GlVal(e) >= 0 Then
                    If (GlVal(Mid(e, GStrLn(e, "(")))) >= 0 Then

                        PV = (GlVal(Mid(e, 1, GStrLn(e, "(")))) + 1

                    Else

                        PV = (GlVal(Mid(e, 1, GStrLn(e, "("))))

                    End If
                Else
                    If (GlVal(Mid(e, GStrLn(e, "(")))) >= 0 Then

                        PV = (GlVal(Mid(e, 1, GStrLn(e, "(")))) - 1

                    Else

                        PV = (GlVal(Mid(e, 1, GStrLn(e, "("))))

                    End If

                End If
            Else
                PV = (GlVal(e))
            End If
        Else
            ' In every other mode, the value is first scaled by 1000 and turned back into text, so
            ' the step becomes 0.001. A scaled head of 12 gives (12+1)/1000 = 0.013.
            e = RStrng((GlVal(e) * 1000))
            If CountFirstCharac(e, "(") Then
                If GlVal(e) >= 0 Then
                    If (GlVal(Mid(e, GStrLn(e, "(")))) >= 0 Then

                        PV = ((GlVal(Mid(e, 1, GStrLn(e, "(")))) + 1) / 1000

                    Else

                        PV = (GlVal(Mid(e, 1, GStrLn(e, "(")))) / 1000

                    End If
                Else
                    If (GlVal(Mid(e, GStrLn(e, "(")))) >= 0 Then

                        PV = ((GlVal(Mid(e, 1, GStrLn(e, "(")))) - 1) / 1000

                    Else

                        PV = (GlVal(Mid(e, 1, GStrLn(e, "(")))) / 1000

                    End If

                End If
            Else

                ' Without "(", the rescaled value is divided back, so a value of 1.5 becomes 1500
                ' and returns as 1.5.
                PV = (GlVal(e)) / 1000

            End If

        End If
        Return PV
    End Function

End Class
