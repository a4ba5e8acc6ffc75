' Builds and maintains the tag-notes tree on this form. FillTree loads its tables from the remote
' server into TagData, TagTable2 and NoteTable. It then adds one CalendarTree node per selected
' row, giving each node an ArrayList Tag filled in a fixed order, and calls PopulateTree to add
' children for the chosen WebCombo1 mode. Afterwards it writes figures read from named nodes into
' lbl_Message and can refocus the node held in MoveFocusToNode. OnNodeExpanding and the editor and
' recalculate handlers read Tag(0) or Tag(1) back and query TagData, so FillTree must run before
' they do. The search box handlers pair placeholder text with a modal node search dialog.
Imports App

Partial Public Class frm_TagNotes
    Inherits System.Windows.Forms.Form

    Public Sub FillTree()

        ' The wait form is shown and pumped with DoEvents before the long remote loads, so it
        ' paints while the UI thread is busy. It closes only near the end, after LoadSettings.
        AppSettings.WaitForm = New frm_wait
        AppSettings.WaitForm.Show()
        AppSettings.WaitForm.Refresh()
        Application.DoEvents()
        ' Only the rows of TagTable are cleared and its columns are kept, because its schema is
        ' cloned for every node below.
        TagTable.Rows.Clear()

        CalendarTree.Nodes.Clear()
        trv_Calculation.Nodes.Clear()
        ' Offline mode reads from the backup report name instead of the main one. Either way the
        ' user name and a fixed suffix are appended, so the connection string depends on the user.
        If Not AppSettings.IsOffline Then

            _connectionString = AppSettings.ReportFileName
        Else

            _connectionString = AppSettings.ReportBackupName
        End If
        _connectionString = _connectionString & AppSettings.UserName & ResourceLib.FormMDIMain_011

        ' Each load re-initialises the connection with a step number from 1 to 9 before its query.
        ' Tables read through GetDataSet go into TagData and are later reached by integer index,
        ' so reordering these calls can move them. TagTable2 and NoteTable are filled as separate
        ' tables.
        Try

            TagData = New DataSet
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, _connectionString, Application.StartupPath, 1)
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ResourceLib.frmUSERACL_003, AppSettings.LastMessage, TagData, ResourceLib.frm_TagNotes_Tag_Notes_003)

            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, _connectionString, Application.StartupPath, 2)
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_001, AppSettings.LastMessage, TagData, ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_003)

            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, _connectionString, Application.StartupPath, 3)
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ResourceLib.ProcedureContent_001, AppSettings.LastMessage, TagData, ResourceLib.ProcedureContent_004)

            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, _connectionString, Application.StartupPath, 4)
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ResourceLib.NewStatus_007, AppSettings.LastMessage, TagData, ResourceLib.NewStatus_005)

            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, _connectionString, Application.StartupPath, 5)
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ResourceLib.NewStatus_004, AppSettings.LastMessage, TagData, ResourceLib.NewStatus_002)

            TagTable2 = New DataTable
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, _connectionString, Application.StartupPath, 6)
            _remoteServer.GetDataTable(AppSettings.ReportSubtitle, ResourceLib.Mstcompany_012, AppSettings.LastMessage, TagTable2, ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_004)

            NoteTable = New DataTable
            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, _connectionString, Application.StartupPath, 7)
            _remoteServer.GetDataTable(AppSettings.ReportSubtitle, ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_007, AppSettings.LastMessage, NoteTable, ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_004)

            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, _connectionString, Application.StartupPath, 8)
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_010, AppSettings.LastMessage, TagData, ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_011)

            _remoteServer.InitialiseConn(AppSettings.ReportSubtitle, _connectionString, Application.StartupPath, 9)
            _remoteServer.GetDataSet(AppSettings.ReportSubtitle, ResourceLib.frm_TagNotes_TagGroup_010, AppSettings.LastMessage, TagData, ResourceLib.frm_TagNotes_TagNotes_004)

        Catch ex As Exception
            ' A failure at any step stops the remaining loads but not the method. The error is
            ' kept in _errorState and LastMessage, and the tree build below still runs on whatever
            ' tables were filled.
            _errorState = 10
            AppSettings.LastMessage = Trim(ex.Message)
        End Try

        ' One root node is built per row that passes the filter. An exception anywhere in a row's
        ' setup is swallowed by the inner catch, and the loop moves on to the next row.
        For Each dcr As DataRow In TagData.Tables(ManifestKeyHolder.GetInt(336936)).Select(ResourceLib.frm_TagNotes_Format_003)
            Dim pnode As AdvancedDataGridView.TreeGridNode
            Dim SID As TreeNode
            Try

                CalendarTree.Nodes.Add("")
                pnode = CalendarTree.Nodes(0)

                SID = New TreeNode
                ' The cleaned text reaches the grid only through the cell set below. SID is not
                ' added to any tree here; only its Text, Name and Tag are set.
                SID.Text = SessionState.Clean(dcr(ResourceLib.frm_TagNotes_Format_004))
                SID.Name = SID.Text
                pnode.Tag = New ArrayList
                ' Entries go into the Tag list in the order of these calls, mixing the named
                ' method and ArrayList.Add. Other handlers read Tag(0) and Tag(1) by position, so
                ' reordering these statements breaks them.
                CallByName(pnode.Tag, ResourceLib.frm_TagNotes_TagListMethod, CallType.Method, dcr(ResourceLib.RichTextEditor_VirtualTagNotesEditor_047))
                SID.Tag = dcr(ResourceLib.RichTextEditor_VirtualTagNotesEditor_047)

                Dim dtCloneinfo As New DataTable
                ' Clone copies only the schema, so each node gets its own empty table with
                ' TagTable's columns.
                dtCloneinfo = TagTable.Clone()
                Dim PrevDtcloneInfor As New DataTable
                PrevDtcloneInfor = Prevdt.Clone()

                Dim Drnewrow As DataRow() = TagData.Tables(ManifestKeyHolder.GetInt(336960)).Select(ResourceLib.frm_TagNotes_TagNotes_006 & dcr(ResourceLib.RichTextEditor_VirtualTagNotesEditor_047))
                For Each DrCloneRow As DataRow In Drnewrow
                    ' Values are added by position, so the six arguments must follow the column
                    ' order of the cloned schema. Val turns the first three columns into numbers
                    ' and gives 0 for empty or non-numeric text; for example, "12abc" becomes 12.
                    dtCloneinfo.Rows.Add(Val(DrCloneRow(ResourceLib.RichTextEditor_VirtualTagNotesEditor_047)), Val(DrCloneRow(ResourceLib.frm_TagNotes_006)), Val(DrCloneRow(ResourceLib.frm_TagNotes_008)), _
                                         DrCloneRow(ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_006), DrCloneRow(ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_008), DrCloneRow(ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_009))
                Next

                ' The same copy is made for a second source table into a clone of Prevdt, using
                ' the same key filter and column layout.
                Dim Prevdr_new As DataRow() = TagData.Tables(ManifestKeyHolder.GetInt(337000)).Select(ResourceLib.frm_TagNotes_TagNotes_006 & dcr(ResourceLib.RichTextEditor_VirtualTagNotesEditor_047))
                For Each PrevDwnewrow As DataRow In Prevdr_new
                    PrevDtcloneInfor.Rows.Add(Val(PrevDwnewrow(ResourceLib.RichTextEditor_VirtualTagNotesEditor_047)), Val(PrevDwnewrow(ResourceLib.frm_TagNotes_006)), Val(PrevDwnewrow(ResourceLib.frm_TagNotes_008)), _
                                              PrevDwnewrow(ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_006), PrevDwnewrow(ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_008), PrevDwnewrow(ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_009))
                Next

                ' lcno and lcno_PrevYear hold the list positions where the two tables landed; this
                ' method does not read them again.
                Dim lcno As Integer = CType(pnode.Tag, ArrayList).Add(dtCloneinfo)
                CallByName(pnode.Tag, ResourceLib.frm_TagNotes_TagListMethod, CallType.Method, dcr(ResourceLib.frm_TagNotes_Format_005))
                CallByName(pnode.Tag, ResourceLib.frm_TagNotes_TagListMethod, CallType.Method, dcr(ResourceLib.frm_TagNotes_Format_006))
                Dim lcno_PrevYear As Integer = CType(pnode.Tag, ArrayList).Add(PrevDtcloneInfor)
                Try

                    ' Setting the display cell has its own catch, so a failure here still lets the
                    ' image and children be set.
                    pnode.Cells(ManifestKeyHolder.GetInt(337064)).Value = SID.Text
                Catch ex As Exception
                End Try

                pnode.ImageIndex = ManifestKeyHolder.GetInt(337068)
                ' The WebCombo1 text picks the child table and filter passed to PopulateTree. With
                ' any other text the node gets no children.
                If WebCombo1.Text = ResourceLib.Frm_IndAs1EquityStmtDesc_003 Then
                    PopulateTree(dcr, pnode, TagData.Tables(ManifestKeyHolder.GetInt(337076)), ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_015)
                ElseIf WebCombo1.Text = ResourceLib.TrialEntryNewForm_008 Then
                    PopulateTree(dcr, pnode, TagData.Tables(ManifestKeyHolder.GetInt(337084)), ResourceLib.frm_TagNotes_014)
                ElseIf WebCombo1.Text = ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_016 Then
                    PopulateTree(dcr, pnode, TagData.Tables(ManifestKeyHolder.GetInt(337092)), ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_019)
                End If

            Catch ex As Exception
            End Try
        Next

        ' After the tree is built, the first two modes report figures from named nodes. Here, for
        ' each of two cell columns, the label shows LessAccumulatedNode minus AccumulatedNode; for
        ' example, 1500 and 1200 give 300. Val treats empty cells as 0.
        If WebCombo1.Text = ResourceLib.Frm_IndAs1EquityStmtDesc_003 Then
            Try
                Dim DepreciationLossNode, LessAccumulatedNode, AccumulatedNode As AdvancedDataGridView.TreeGridNode
                DepreciationLossNode = GetNodeByName(ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_021, Nothing, ManifestKeyHolder.GetInt(337104) <> 0)
                LessAccumulatedNode = GetNodeByName(ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_022, DepreciationLossNode, ManifestKeyHolder.GetInt(337108) <> 0)
                AccumulatedNode = GetNodeByName(ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_023, DepreciationLossNode, ManifestKeyHolder.GetInt(337112) <> 0)

                lbl_Message.Text = ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_024 & (Val(LessAccumulatedNode.Cells(ManifestKeyHolder.GetInt(337116)).Value) - Val(AccumulatedNode.Cells(ManifestKeyHolder.GetInt(337120)).Value)).ToString() _
                    & ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_025 & (Val(LessAccumulatedNode.Cells(ManifestKeyHolder.GetInt(337124)).Value) - Val(AccumulatedNode.Cells(ManifestKeyHolder.GetInt(337128)).Value)).ToString()
            Catch ex As Exception
                ' If a lookup gives Nothing, the Cells access throws and lands here. The label
                ' gets a fixed text and an error box is shown, but loading continues.
                lbl_Message.Text = ResourceLib.NewActionItemEntry_014
                Dim Dlresult As DialogResult = MessageBox.Show(ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_Error)
            End Try
        ElseIf WebCombo1.Text = ResourceLib.TrialEntryNewForm_008 Then
            Try
                Dim ChangeNode, EquityNode As AdvancedDataGridView.TreeGridNode
                ChangeNode = GetNodeByName(ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_026, Nothing, ManifestKeyHolder.GetInt(337136) <> 0)
                EquityNode = GetNodeByName(ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_027, ChangeNode, ManifestKeyHolder.GetInt(337140) <> 0)
                ' This mode shows two cell values of EquityNode, found under ChangeNode, as they
                ' are, with no subtraction.
                lbl_Message.Text = ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_028 & Val(EquityNode.Cells(ManifestKeyHolder.GetInt(337144)).Value).ToString() _
                    & ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_025 & Val(EquityNode.Cells(ManifestKeyHolder.GetInt(337148)).Value).ToString()

            Catch ex As Exception
                lbl_Message.Text = ResourceLib.NewActionItemEntry_014
                Dim Dlresult As DialogResult = MessageBox.Show(ResourceLib.frm_TagNotes_Equity_Error)
            End Try
        End If

        LoadSettings()

        Dim NodeExpanded As Boolean = CalendarTree.Nodes(1).Expand()

        AppSettings.WaitForm.Close()
        Try
            ' A nonzero MoveFocusToNode asks for that node to be reselected and expanded. It is
            ' reset to 0 so that a later fill does not refocus again.
            If MoveFocusToNode <> 0 Then
                FocusNode(MoveFocusToNode)

                Dim NodeExpanded11 As Boolean = CalendarTree.CurrentNode.Expand()
                MoveFocusToNode = 0
            End If
        Catch ex As Exception
            Dim DLResult As DialogResult = MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' DoWork runs on the worker thread, where InvokeRequired is true, so BeginInvoke queues
    ''' FillTree on the UI thread and returns at once. All of FillTree's control access therefore
    ''' happens on the UI thread, and the worker can finish before or while FillTree runs.
    ''' </summary>
    Private Sub StartFillTree(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bkw_FillTree.DoWork

        If Me.InvokeRequired Then
            Me.BeginInvoke(New DoProcess(AddressOf FillTree))
        Else
            Me.Invoke(New DoProcess(AddressOf FillTree))
        End If
    End Sub

    Private Sub CancelFillTree(sender As Object, e As EventArgs) Handles bkw_FillTree.RunWorkerCompleted
        ' The worker is disposed once DoWork returns. That is after FillTree has been queued, not
        ' necessarily after it has finished.
        bkw_FillTree.Dispose()
    End Sub

    ''' <summary>
    ''' Returns True only when both TagData tables have a row for the given row index, using the
    ''' same prefix with two different suffixes; for example, index 12 builds prefix &amp; "12"
    ''' &amp; suffix for each. If the first table has no match, the second is never queried.
    ''' </summary>
    Private Function HasCalcRows(lnoRowIndex As Integer) As Boolean

        Dim DrTagged As DataRow() = TagData.Tables(ManifestKeyHolder.GetInt(337160)).Select(ResourceLib.RichTextEditor_VirtualTagNotesEditor_026 & lnoRowIndex.ToString() & ResourceLib.ApplicationSettings_CGSTEnterprises_046)
        If DrTagged.Length > 0 Then
            Dim DrTagged1 As DataRow() = TagData.Tables(ManifestKeyHolder.GetInt(337168)).Select(ResourceLib.RichTextEditor_VirtualTagNotesEditor_026 & lnoRowIndex.ToString() & ResourceLib.ApplicationSettings_CGSTEnterprises_047)
            If DrTagged1.Length > 0 Then
                Return True

            Else
                Return False

            End If
        Else

            Return False
        End If

    End Function

    Private Sub OnNodeExpanding(sender As Object, e As AdvancedDataGridView.ExpandingEventArgs) Handles CalendarTree.NodeExpanding

        ' Tag(0) is the node key placed first in FillTree. Val gives 0 for non-numeric text.
        Dim lno_RowIndex As Double = Val(e.Node.Tag(0))
        Dim Drtag As DataRow() = TagData.Tables(ManifestKeyHolder.GetInt(337200)).Select(ResourceLib.frm_TagNotes_Format_012 & lno_RowIndex & ResourceLib.frm_TagNotes_Format_013)
        ' A matching row opens the tuple form with the cell 4 value and the row index, then
        ' cancels the expansion. The styling below still runs on the unexpanded children.
        If Drtag.Length > 0 Then
            FormRegistry.FillTupleForm = New frm_FillTouple
            FormRegistry.FillTupleForm.MdiParent = FormRegistry.MainForm
            FormRegistry.FillTupleForm.SetFormFromID(CStr(e.Node.Cells(4).Value), lno_RowIndex)
            FormRegistry.FillTupleForm.Show()
            e.Cancel = True
        End If

        Try

            ' When calculation rows exist, children are scanned in order and the first one whose
            ' cell 2 text matches decides the outcome. The handler then returns and the second
            ' pass is skipped. An exact match styles nothing, a Format_015 contains-match makes
            ' that child bold, and a Format_016 match makes it regular, both in dark blue. If no
            ' child matches, control falls through to the leaf pass below.
            If HasCalcRows(CInt(Val(e.Node.Tag(0)))) Then
                For Each nd As AdvancedDataGridView.TreeGridNode In e.Node.Nodes
                    Dim TagValue As String = UCase(Convert.ToString(nd.Cells(2).Value))

                    If UCase(TagValue) = Trim(ResourceLib.frm_TagNotes_Format_014) Then
                        Exit Sub
                    ElseIf TagValue.Contains(ResourceLib.frm_TagNotes_Format_015) Then
                        ' Four cells per child take the shared font face. The cell indexes and
                        ' font sizes come from ManifestKeyHolder, so changing the grid's columns
                        ' means changing those entries.
                        nd.Cells(ManifestKeyHolder.GetInt(337236)).Style.Font = New Font(ResourceLib.BalanceSheet_063, ManifestKeyHolder.DecodeFloat(337240), FontStyle.Bold)
                        nd.Cells(ManifestKeyHolder.GetInt(337248)).Style.Font = New Font(ResourceLib.BalanceSheet_063, ManifestKeyHolder.DecodeFloat(337252), FontStyle.Bold)
                        nd.Cells(ManifestKeyHolder.GetInt(337260)).Style.Font = New Font(ResourceLib.BalanceSheet_063, ManifestKeyHolder.DecodeFloat(337264), FontStyle.Bold)
                        nd.Cells(ManifestKeyHolder.GetInt(337272)).Style.Font = New Font(ResourceLib.BalanceSheet_063, ManifestKeyHolder.DecodeFloat(337276), FontStyle.Bold)
                        nd.Cells(ManifestKeyHolder.GetInt(337284)).Style.ForeColor = Color.DarkBlue
                        nd.Cells(ManifestKeyHolder.GetInt(337288)).Style.ForeColor = Color.DarkBlue
                        nd.Cells(ManifestKeyHolder.GetInt(337292)).Style.ForeColor = Color.DarkBlue
                        nd.Cells(ManifestKeyHolder.GetInt(337296)).Style.ForeColor = Color.DarkBlue
                        Exit Sub
                    ElseIf TagValue.Contains(ResourceLib.frm_TagNotes_Format_016) Then
                        nd.Cells(ManifestKeyHolder.GetInt(337300)).Style.Font = New Font(ResourceLib.BalanceSheet_063, ManifestKeyHolder.DecodeFloat(337304), FontStyle.Regular)
                        nd.Cells(ManifestKeyHolder.GetInt(337312)).Style.Font = New Font(ResourceLib.BalanceSheet_063, ManifestKeyHolder.DecodeFloat(337316), FontStyle.Regular)
                        nd.Cells(ManifestKeyHolder.GetInt(337324)).Style.Font = New Font(ResourceLib.BalanceSheet_063, ManifestKeyHolder.DecodeFloat(337328), FontStyle.Regular)
                        nd.Cells(ManifestKeyHolder.GetInt(337336)).Style.Font = New Font(ResourceLib.BalanceSheet_063, ManifestKeyHolder.DecodeFloat(337340), FontStyle.Regular)
                        nd.Cells(ManifestKeyHolder.GetInt(337348)).Style.ForeColor = Color.DarkBlue
                        nd.Cells(ManifestKeyHolder.GetInt(337352)).Style.ForeColor = Color.DarkBlue
                        nd.Cells(ManifestKeyHolder.GetInt(337356)).Style.ForeColor = Color.DarkBlue
                        nd.Cells(ManifestKeyHolder.GetInt(337360)).Style.ForeColor = Color.DarkBlue
                        Exit Sub
                    End If
                Next
            End If

            ' This second pass is reached only when no child decided the outcome above. Each leaf
            ' child whose tag type matches either value is checked against its virtual tag rows.
            ' It is bolded if one of those rows leads to a calculation node with children whose
            ' resolved target shares a cell value with the resolved target of the expanding node.
            For Each nd1 As AdvancedDataGridView.TreeGridNode In e.Node.Nodes
                If nd1.HasChildren = False Then
                    Try

                    ' OrElse skips the second lookup when the first test matches. A tag
                    ' missing from a table that is read makes Select(...)(0) throw; the catch
                    ' below then skips only this child, and the remaining children are styled.
                    If (UCase(Convert.ToString(TagData.Tables(ManifestKeyHolder.GetInt(337364)).Select(ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_017 & nd1.Tag(1))(0)(ResourceLib.frm_TagNotes_TagType))) = ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_018) _
                            OrElse (UCase(Convert.ToString(TagData.Tables(ManifestKeyHolder.GetInt(337392)).Select(ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_017 & nd1.Tag(1))(0)(ResourceLib.frm_TagNotes_TagType))) = ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_029) Then

                        Dim Drvirtualtag As DataRow() = TagData.Tables(ManifestKeyHolder.GetInt(337420)).Select(ResourceLib.frm_TagNotes_TagNotes_012 & nd1.Cells(ManifestKeyHolder.GetInt(337424)).Value & ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_030)

                        For Each drVirtual As DataRow In Drvirtualtag
                            ' Each returned row names a calculation node through its column, and
                            ' GetCalcNode resolves it. A Nothing result, or a node with no
                            ' children, is skipped.
                            Dim colNo As AdvancedDataGridView.TreeGridNode = GetCalcNode(CInt(Val(drVirtual(ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_031))), Nothing)

                            If colNo IsNot Nothing Then
                                If colNo.HasChildren = True Then
                                    Dim newnode As AdvancedDataGridView.TreeGridNode = ResolveTargetNode(colNo)

                                    ' Matching ignores case on both sides. The first matching
                                    ' virtual row styles the child, and Exit For stops checking
                                    ' that child's other rows, but the loop over children
                                    ' continues.
                                    If UCase(Convert.ToString(ResolveTargetNode(e.Node).Cells(ManifestKeyHolder.GetInt(337432)).Value)) = UCase(Convert.ToString(newnode.Cells(ManifestKeyHolder.GetInt(337436)).Value)) Then
                                        nd1.Cells(ManifestKeyHolder.GetInt(337444)).Style.Font = New Font(ResourceLib.BalanceSheet_063, ManifestKeyHolder.DecodeFloat(337448), FontStyle.Bold)
                                        nd1.Cells(ManifestKeyHolder.GetInt(337456)).Style.Font = New Font(ResourceLib.BalanceSheet_063, ManifestKeyHolder.DecodeFloat(337460), FontStyle.Bold)
                                        nd1.Cells(ManifestKeyHolder.GetInt(337468)).Style.Font = New Font(ResourceLib.BalanceSheet_063, ManifestKeyHolder.DecodeFloat(337472), FontStyle.Bold)
                                        nd1.Cells(ManifestKeyHolder.GetInt(337480)).Style.Font = New Font(ResourceLib.BalanceSheet_063, ManifestKeyHolder.DecodeFloat(337484), FontStyle.Bold)
                                        nd1.Cells(ManifestKeyHolder.GetInt(337492)).Style.ForeColor = Color.DarkBlue
                                        nd1.Cells(ManifestKeyHolder.GetInt(337496)).Style.ForeColor = Color.DarkBlue
                                        nd1.Cells(ManifestKeyHolder.GetInt(337500)).Style.ForeColor = Color.DarkBlue
                                        nd1.Cells(ManifestKeyHolder.GetInt(337504)).Style.ForeColor = Color.DarkBlue
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    End If
                    Catch ex As Exception
                    End Try
                End If
            Next

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' OnTreeActionClick and OnRefreshTreeClick both run the same editor path for the current node.
    ''' </summary>
    Private Sub OnTreeActionClick(sender As Object, e As EventArgs)
        OpenFixedAssetsEditor()
    End Sub

    Private Sub OpenFixedAssetsEditor()
        ' Only sub-schedule nodes go on to an editor or a refocus; for any other node an
        ' information box is shown.
        If IsSubScheduleNode(CalendarTree.CurrentNode) Then
            ' If the node's cell text, uppercased, equals the trimmed resource,
            ' AppSettings.WindowWidth picks the form to open: 0 opens frm_FixedAssetsExcel and the
            ' ManifestKeyHolder value opens frm_FixedAssetsExcel2. Any other width falls through
            ' to refocusing.
            If Convert.ToString(UCase(CStr(CalendarTree.CurrentNode.Cells(ManifestKeyHolder.GetInt(337512)).Value))) = Convert.ToString(Trim(ResourceLib.ControlPropertiesTagNotes_VirtualTagNotesEditor_015)) Then

                If AppSettings.WindowWidth = 0 Then
                    ' A new form instance is created each time and parented to the main MDI form,
                    ' and it replaces the earlier reference held in FormRegistry.
                    FormRegistry.FixedAssetsExcelForm = New frm_FixedAssetsExcel
                    FormRegistry.FixedAssetsExcelForm.MdiParent = FormRegistry.MainForm
                    FormRegistry.FixedAssetsExcelForm.Show()
                    Exit Sub
                End If

                If AppSettings.WindowWidth = ManifestKeyHolder.GetInt(337520) Then
                    FormRegistry.FixedAssetsExcel2Form = New frm_FixedAssetsExcel2
                    FormRegistry.FixedAssetsExcel2Form.MdiParent = FormRegistry.MainForm
                    FormRegistry.FixedAssetsExcel2Form.Show()
                    Exit Sub
                End If
            End If

            ' Looks up the target column number for this node's key. With no matching row, the (0)
            ' index throws, and nothing here catches it. The node is collapsed, FocusNode moves to
            ' the target, and the node that is then current is expanded, which may not be the
            ' collapsed one.
            Dim dt_ColumnNo As Integer = CInt(TagData.Tables(ManifestKeyHolder.GetInt(337524)).Select(ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_017 & Val(CalendarTree.CurrentNode.Tag(0)))(0)(ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_020))
            Dim boolCollapse As Boolean = CalendarTree.CurrentNode.Collapse()
            FocusNode(dt_ColumnNo)
            Dim boolExpande As Boolean = CalendarTree.CurrentNode.Expand()
        Else
            Dim DLResult As DialogResult = MessageBox.Show(ResourceLib.frm_TagNotes_SelectNode_Message, ResourceLib.frm_TagNotes_Message_Caption, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub RecalculateCurrentNode()
        ' Or evaluates both checks even when the first is true. The lookup matches the editor
        ' path, but Val makes a non-numeric column value count as 0, so FocusNode(0) runs. The
        ' collapse acts on the node found by row index rather than the current node.
        If HasScheduleLink(CalendarTree.CurrentNode) Or IsLinkedNode(CalendarTree.CurrentNode) Then
            Dim dt_ColumnNo As Integer = CInt(Val(TagData.Tables(ManifestKeyHolder.GetInt(337552)).Select(ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_017 & Val(CalendarTree.CurrentNode.Tag(0)).ToString())(0)(ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_020)))
            Dim boolCollapse As Boolean = LookupNodeByRowIndex(CInt(Val(CalendarTree.CurrentNode.Tag(0)))).Collapse()
            FocusNode(dt_ColumnNo)
            Dim boolExpande As Boolean = CalendarTree.CurrentNode.Expand()
        End If
    End Sub

    ''' <summary>
    ''' OnRecalculateClick and OnRefreshNodeClick both run RecalculateCurrentNode.
    ''' </summary>
    Private Sub OnRecalculateClick(sender As Object, e As EventArgs)
        RecalculateCurrentNode()
    End Sub

    ''' <summary>
    ''' Entering the box clears the placeholder and switches to black text. OnSetDefaultNoteClick
    ''' puts the placeholder back on Leave, discarding any typed text.
    ''' </summary>
    Private Sub OnClearNoteClick(sender As Object, e As EventArgs) Handles WebTextBox1.Enter
        WebTextBox1.Text = ""
        WebTextBox1.ForeColor = Color.Black
    End Sub

    Private Sub OpenNodeSearch(sender As Object, e As KeyEventArgs) Handles WebTextBox1.KeyDown
        ' Any key opens the search dialog, seeded with the character of the key code. Pressing a
        ' gives Keys.A, which is 65, so the search starts with "A"; non-letter keys map by their
        ' code too, so F1 (112) gives "p".
        If CalendarTree.Nodes.Count > 0 Then
            Dim frm_NewSelectNodeObj As Frm_NewSelectNode = New Frm_NewSelectNode
            frm_NewSelectNodeObj.SendOption(TagData, CalendarTree.Nodes(0), ResourceLib.frm_TagNotes_Fixed_Assent_Tagged_Notes_032, CalendarTree)
            ' The dialog is placed at the right edge of the tree's panel and level with the text
            ' box.
            frm_NewSelectNodeObj.Location = New Point(SplitContainer1.Panel1.Width, WebTextBox1.Location.Y)
            frm_NewSelectNodeObj.txt_Search.Text = ChrW(e.KeyCode).ToString()
            Dim RetrunMySelect As DialogResult = frm_NewSelectNodeObj.ShowDialog()
            ' Dispose is needed because a form shown with ShowDialog is hidden, not disposed, when
            ' it closes.
            frm_NewSelectNodeObj.Dispose()
            ' Moving focus to the tree raises Leave on the box, which restores the placeholder.
            Dim ClearTreeselect As Boolean = CalendarTree.Focus()
        End If

    End Sub

    Private Sub OnSetDefaultNoteClick(sender As Object, e As EventArgs) Handles WebTextBox1.Leave
        WebTextBox1.Text = ResourceLib.frm_Consolidate_008
        WebTextBox1.ForeColor = Color.DarkBlue

    End Sub

    Private Sub OnPlaceholderClick(sender As Object, e As EventArgs)

    End Sub

    Private Sub OnRefreshNodeClick(sender As Object, e As EventArgs)
        RecalculateCurrentNode()
    End Sub

    Private Sub OnRefreshTreeClick(sender As Object, e As EventArgs)
        OpenFixedAssetsEditor()
    End Sub
End Class
