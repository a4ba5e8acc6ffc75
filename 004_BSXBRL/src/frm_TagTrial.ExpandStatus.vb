' Manages a taxonomy tree grid and a tally tree grid on the form. It styles child rows as a node
' expands, opens calculation and detail dialogs for the current taxonomy node, and rebuilds one
' year column of amounts from saved entity rows. The year combo text picks one of two years by
' calling CodeConverter.GetFieldStartYear with either the date-format or the number-format
' setting. That year (sy) then drives the DataTable filters on MainDataSet, ScheduleTable and
' _tallyTable. Recursive helpers walk node collections either to expand every node or to set
' expansion from whether saved rows exist for sy.
Imports App

Partial Public Class frm_TagTrial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs before a node opens and restyles each of its real children; the placeholder new row is
    ''' skipped. Each child has its own Try, so an error on one child is caught and the loop carries
    ''' on with the next child.
    ''' </summary>
    Private Sub OnNodeExpanding(ByVal e As Object, ByVal f As AdvancedDataGridView.ExpandingEventArgs) Handles tgv_Taxonomy.NodeExpanding
        For Each s As AdvancedDataGridView.TreeGridNode In f.Node.Nodes
            If s.IsNewRow = False Then
                Dim mo As Boolean = HasRowForCode(CInt(s.Tag(ManifestKeyHolder.GetInt(358160))))
                Try
                    ' The Row_ID filter joins the child's tag value, a fixed string and the
                    ' date-format setting; a match bolds one cell. The next test uses the
                    ' number-format setting instead, so a child can end up bold in both cells.
                    If MainDataSet.Tables("tbl_imddetails").Select("Row_ID ='" & SessionState.ToStr(s.Tag(ManifestKeyHolder.GetInt(358172))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultDateFormat).Length > 0 Then
                        SetNodeCellBoldFont(s, ManifestKeyHolder.GetInt(358180))
                    End If
                    If MainDataSet.Tables("tbl_imddetails").Select("Row_ID ='" & SessionState.ToStr(s.Tag(ManifestKeyHolder.GetInt(358192))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultNumberFormat).Length > 0 Then
                        SetNodeCellBoldFont(s, ManifestKeyHolder.GetInt(358200))
                    End If
                    ' And does not short-circuit, so NodeHasChildren and HasChildren are both
                    ' evaluated. Only a child for which both report children gets the accessories
                    ' colour; any other child gets the disabled colour.
                    If NodeHasChildren(s) And s.HasChildren Then
                        s.DefaultCellStyle.BackColor = ColorPalette.AccessoriesColor
                    Else
                        s.DefaultCellStyle.BackColor = ColorProvider.DisabledColor
                        Dim hasChildNodes As Boolean = s.HasChildren
                    End If
                    ' The selection colour is changed only for nodes whose back colour equals the
                    ' default from NodeStyleColorProvider.
                    If s.DefaultCellStyle.BackColor = NodeStyleColorProvider.CreateDefault() Then
                        ' Only the first matching branch applies: the tag value test, then a row
                        ' in tbl_CurrentBusinessType, then a row in the table whose name comes
                        ' from ManifestDataHolder.
                        If s.Tag(ManifestKeyHolder.GetInt(358212)) = ManifestDataHolder.GetString2(377012) Then
                            s.DefaultCellStyle.SelectionBackColor = NodeStyleColorProvider.CreateDefault()
                        ElseIf MainDataSet.Tables("tbl_CurrentBusinessType").Select("pk_CurrentBusinessTypeID='" & SessionState.ToStr(s.Tag(ManifestKeyHolder.GetInt(358228))) & "'").Length > 0 Then
                            ' The empty Then branch leaves the selection colour as it is when
                            ' either the cell value or the parent-tag match holds; otherwise the
                            ' selection colour is set to the default.
                            If s.Cells(ManifestKeyHolder.GetInt(358236)).Value = ManifestDataHolder.GetString2(463900) Or Checks.IsMatch(s.Parent.Tag(ManifestKeyHolder.GetInt(358252)).ToString(), ManifestDataHolder.GetString2(463949)) Then
                            Else
                                s.DefaultCellStyle.SelectionBackColor = NodeStyleColorProvider.CreateDefault()
                            End If
                        ElseIf MainDataSet.Tables(ManifestDataHolder.GetString2(359358)).Select("Row_ID='" & SessionState.ToStr(s.Tag(ManifestKeyHolder.GetInt(358264))) & "'").Length > 0 Then
                            s.DefaultCellStyle.SelectionBackColor = NodeStyleColorProvider.CreateDefault()
                        End If
                    End If
                Catch myerror As Exception
                    Dim ERR As Exception = myerror
                End Try
            End If
        Next
    End Sub
    ''' <summary>
    ''' Shared by a menu item and a tool strip item. A new Frm_CustomCalNew is stored in
    ''' FormRegistry.CustomCalcForm and gets the dataset and current taxonomy node through
    ''' SendOption before it is shown modally.
    ''' </summary>
    Private Sub OpenCustomCalendarFromMenu(ByVal e As Object, ByVal f As EventArgs) Handles DefineCalculationToolStripMenuItem.Click, ToolStripMenuItem3.Click
        Try
            FormRegistry.CustomCalcForm = New Frm_CustomCalNew
            FormRegistry.CustomCalcForm.SendOption(MainDataSet, tgv_Taxonomy.CurrentNode)
            Dim d As DialogResult = FormRegistry.CustomCalcForm.ShowDialog
        Catch myerror As Exception
            Dim ERR As Exception = myerror
        End Try
    End Sub
    ''' <summary>
    ''' Once bkw_FillTree finishes, tmr_Sync is enabled only when XBRL.Type is FromTaxonomy;
    ''' LoadLayout runs in both cases.
    ''' </summary>
    Private Sub OnWorkerCompleted(ByVal e As Object, ByVal f As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bkw_FillTree.RunWorkerCompleted
        If XBRL.Type = FromType.FromTaxonomy Then
            tmr_Sync.Enabled = True
        End If
        LoadLayout()
    End Sub
    ''' <summary>
    ''' Same create, SendOption and ShowDialog sequence as the menu handler, bound to btn_Cstm.
    ''' </summary>
    Private Sub OpenCustomCalendarFromButton(ByVal e As Object, ByVal f As EventArgs) Handles btn_Cstm.Click
        Try
            FormRegistry.CustomCalcForm = New Frm_CustomCalNew
            FormRegistry.CustomCalcForm.SendOption(MainDataSet, tgv_Taxonomy.CurrentNode)
            Dim d As DialogResult = FormRegistry.CustomCalcForm.ShowDialog
        Catch myerror As Exception
            Dim ERR As Exception = myerror
        End Try
    End Sub
    ''' <summary>
    ''' Depth-first: expands the given node, then every descendant. When called with Nothing it
    ''' starts from every root of tgv_Tally, not tgv_Taxonomy.
    ''' </summary>
    Private Sub ExpandNodesRecursive(Optional ByVal e As AdvancedDataGridView.TreeGridNode = Nothing)
        If e IsNot Nothing Then
            Dim s As Boolean = e.Expand()
            For Each g As AdvancedDataGridView.TreeGridNode In e.Nodes
                ExpandNodesRecursive(g)
            Next
        Else
            For Each o As AdvancedDataGridView.TreeGridNode In tgv_Tally.Nodes
                ExpandNodesRecursive(o)
            Next
        End If
    End Sub
    ''' <summary>
    ''' The cursor in effect beforehand is saved and put back after the expansion. If tgv_Taxonomy
    ''' has no current node, Nothing is passed and the walk covers all tgv_Tally roots instead.
    ''' </summary>
    Private Sub ExpandCurrentNodeWithCursor(ByVal e As Object, ByVal f As EventArgs) Handles ExpandAllToolStripMenuItem.Click
        Try
            Dim d As Cursor = Cursor
            Cursor = Cursors.WaitCursor
            ExpandNodesRecursive(tgv_Taxonomy.CurrentNode)
            Cursor = d
        Catch myerror As Exception
            Dim ERR As Exception = myerror
        End Try
    End Sub
    Private Sub ShowDetailsForYear(ByVal e As Object, ByVal f As EventArgs) Handles ViewDetailsToolStripMenuItem.Click
        Try
            Dim sy As Integer = 0
            ' The combo text must equal one of two fixed strings to choose the year. Any other
            ' text leaves through Exit Try, and no dialog opens.
            If cmb_Year.Text = ManifestDataHolder.GetString2(25800) Then
                sy = CodeConverter.GetFieldStartYear(AppSettings.DefaultDateFormat)
            ElseIf cmb_Year.Text = ManifestDataHolder.GetString2(25846) Then
                sy = CodeConverter.GetFieldStartYear(AppSettings.DefaultNumberFormat)
            Else
                Exit Try
            End If
            Dim opFrmShowDetails As New Frm_ShowDetails2013
            opFrmShowDetails.SendOption(MainDataSet, tgv_Taxonomy.CurrentNode, sy, ManifestKeyHolder.GetInt(358292))
            Dim d As DialogResult = opFrmShowDetails.ShowDialog
        Catch myerror As Exception
            Dim ERR As Exception = myerror
        End Try
    End Sub
    ''' <summary>
    ''' Recomputes one year column. The steps are: choose the year and column, optionally confirm,
    ''' call DeleteTrialBalance, clear the column, write an amount for each qualifying saved row,
    ''' then recalculate. Passing e as False skips the OK/Cancel prompts.
    ''' </summary>
    Private Sub RebuildTaxonomyTree(Optional ByVal e As Boolean = True)
        Try
            Dim sy As Integer = 0
            Dim colIndex As Integer = 0

            If cmb_Year.Text = ManifestDataHolder.GetString2(25800) Then
                sy = CodeConverter.GetFieldStartYear(AppSettings.DefaultDateFormat)
                Dim otherYear As Integer = CodeConverter.GetFieldStartYear(AppSettings.DefaultNumberFormat)
                colIndex = tgv_Taxonomy.Columns(ManifestDataHolder.GetString2(458331)).Index
            ElseIf cmb_Year.Text = ManifestDataHolder.GetString2(25846) Then
                sy = CodeConverter.GetFieldStartYear(AppSettings.DefaultNumberFormat)
                Dim otherYear As Integer = CodeConverter.GetFieldStartYear(AppSettings.DefaultDateFormat)
                colIndex = tgv_Taxonomy.Columns(ManifestDataHolder.GetString2(458342)).Index
            Else
                Exit Try
            End If

            ' Every later read of saved rows uses cpyentrow. That table is obtained before
            ' DeleteTrialBalance runs, so the count and the loop see the rows as they stood at
            ' that point.
            Dim cpyentrow As DataTable = DataTableDuplicator.CopyTable(MainDataSet.Tables("tbl_savedentitymaster"))
            ' With no saved rows for sy the method exits at once: nothing is deleted, cleared or
            ' recalculated.
            If cpyentrow.Select("pk_CompanyEntityNameID=" & sy).Length > 0 Then
                If e = True Then
                    If cmb_Year.Text = ManifestDataHolder.GetString2(25800) Then
                        ' A prompt appears only when the live table matches the filter for the
                        ' chosen format. Cancel exits before DeleteTrialBalance, so choosing
                        ' Cancel leaves the data untouched.
                        If MainDataSet.Tables("tbl_savedentitymaster").Select(ManifestDataHolder.GetString2(254073) & AppSettings.DefaultDateFormat).Length > 0 Then
                            If MessageBox.Show(ManifestDataHolder.GetString2(464018), ManifestDataHolder.GetString2(462679), MessageBoxButtons.OKCancel, CType(ManifestKeyHolder.GetInt(358328), MessageBoxIcon)) = DialogResult.Cancel Then
                                Exit Try
                            End If
                        End If
                    Else
                        If MainDataSet.Tables("tbl_savedentitymaster").Select(ManifestDataHolder.GetString2(254073) & AppSettings.DefaultNumberFormat).Length > 0 Then
                            If MessageBox.Show(ManifestDataHolder.GetString2(464180), ManifestDataHolder.GetString2(462679), MessageBoxButtons.OKCancel, CType(ManifestKeyHolder.GetInt(358344), MessageBoxIcon)) = DialogResult.Cancel Then
                                Exit Try
                            End If
                        End If
                    End If
                End If

                DeleteTrialBalance(sy, ManifestKeyHolder.GetInt(358352) <> 0)
            Else
                Exit Try
            End If
            ' The level is set to the saved-row count plus one; for example, 12 rows for sy give
            ' 13.
            SessionState.SetLastLevel(ManifestKeyHolder.GetInt(358356), cpyentrow.Select("pk_CompanyEntityNameID=" & sy).Length + 1)
            SessionState.ToStr(ManifestDataHolder.GetString2(462915), ManifestKeyHolder.GetInt(358364), ManifestKeyHolder.GetInt(358368))
            Dim HTyCN As New Hashtable
            ' The chosen column is cleared starting from the first root node, or from Nothing when
            ' the taxonomy tree is empty.
            ClearCellValues(If(tgv_Taxonomy.Nodes.Count > 0, tgv_Taxonomy.Nodes(0), Nothing), colIndex)
            For Each v As DataRow In cpyentrow.Select("pk_CompanyEntityNameID=" & sy)
                SessionState.ToStr(CStr(ManifestDataHolder.GetString2(438301) & v("pk_TaxonomyCurrentID") & ManifestDataHolder.GetString2(26516)), ManifestKeyHolder.GetInt(358384), ManifestKeyHolder.GetInt(358388))
                Dim isBalanceCheckLineItem As Boolean = TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(v("pk_TaxonomyCurrentID")))) = ManifestDataHolder.GetString2(459889) Or _tallyTable.Select(ManifestDataHolder.GetString2(382739) & SessionState.ToStr(v("pk_TaxonomyCurrentID")) & "'").Length > 0
                ' HTyCN records each cleaned pk_TaxonomyCurrentID the first time it is seen. If
                ' three saved rows share an id, only the first is processed and the other two are
                ' skipped.
                If HTyCN.Item(SessionState.Clean(v("pk_TaxonomyCurrentID").ToString())) Is Nothing Then
                    HTyCN.Item(SessionState.Clean(v("pk_TaxonomyCurrentID"))) = SessionState.Clean(v("pk_TaxonomyCurrentID"))
                    ' A row goes further only when ScheduleTable has a row for its id in year sy.
                    ' When several match, only the first is used as src.
                    If ScheduleTable.Select(ManifestDataHolder.GetString2(382739) & SessionState.ToStr(v("pk_TaxonomyCurrentID")) & "' and Year=" & sy).Length > 0 Then
                        Try
                            Dim src As DataRow = ScheduleTable.Select(ManifestDataHolder.GetString2(382739) & SessionState.ToStr(v("pk_TaxonomyCurrentID")) & "' and Year=" & sy)(0)
                            Dim nd As AdvancedDataGridView.TreeGridNode = FindTaxonomyNodeByKey(CStr(v(ManifestDataHolder.GetString2(135666))))
                            If nd IsNot Nothing Then
                                ' In VB, And binds tighter than Or. The test is therefore (section
                                ' string A with schedule value X) or (section string B with
                                ' schedule value Y) or an empty schedule value or a third fixed
                                ' value. All operands are evaluated, so IsBsOrPl runs twice.
                                If TextNormalizer.Normalize(StringConverter2.AsString(IsBsOrPl(nd))) = ManifestDataHolder.GetString2(460262) And StringConverter2.AsString(TextNormalizer.Normalize(SessionState.Clean(src(ManifestDataHolder.GetString2(79502))))) = ManifestDataHolder.GetString2(462962) Or TextNormalizer.Normalize(StringConverter2.AsString(IsBsOrPl(nd))) = ManifestDataHolder.GetString2(460257) And StringConverter2.AsString(TextNormalizer.Normalize(SessionState.Clean(src(ManifestDataHolder.GetString2(79502))))) = ManifestDataHolder.GetString2(436694) Or (StringConverter2.AsString(TextNormalizer.Normalize(SessionState.Clean(src(ManifestDataHolder.GetString2(79502))))) = "" Or StringConverter2.AsString(TextNormalizer.Normalize(SessionState.Clean(src(ManifestDataHolder.GetString2(79502))))) = ManifestDataHolder.GetString2(459387)) Then
                                    Dim dAm As Double
                                    Try
                                        ' The aggregate expression comes from ManifestDataHolder
                                        ' and is filtered by Row_ID and year. Val turns
                                        ' non-numeric text into 0, and a failing Compute also
                                        ' leaves dAm at 0.
                                        dAm = Val(SessionState.Clean(_tallyTable.Compute(ManifestDataHolder.GetString2(437528), "Row_ID='" & SessionState.ToStr(v(ManifestDataHolder.GetString2(135666))) & "' and Year=" & sy)))
                                    Catch ex As Exception
                                        Dim ERR As Exception = ex
                                        dAm = CDbl(0.0)
                                    End Try
                                    ' The amount is written only when the id also has a node in
                                    ' the tally tree. Otherwise the taxonomy node keeps the
                                    ' cleared value.
                                    Dim exdetail As AdvancedDataGridView.TreeGridNode = FindTallyNode(CStr(v("pk_TaxonomyCurrentID")))
                                    If exdetail IsNot Nothing Then
                                        AccumulateNodeTotals(exdetail, sy, nd, dAm)
                                        nd.Cells(colIndex).Value = dAm
                                        ' IsCredit is a form-level flag. It is set from
                                        ' IsRowIncluded before the roll-up calls below run.
                                        If IsRowIncluded(CInt(nd.Tag(ManifestKeyHolder.GetInt(358476)))) Then
                                            IsCredit = True
                                        Else
                                            IsCredit = False
                                        End If
                                        ' Only for a tag containing "Dr" are the parent's column
                                        ' values rolled up first. Both branches then call
                                        ' ProcessTaxonomyKey when GetNodeSuffix returns text, or
                                        ' LoadAccountByAmount with the tag value and 0.0 when it
                                        ' returns an empty string.
                                        If TextNormalizer.Normalize(nd.Tag(ManifestKeyHolder.GetInt(358496)).ToString()).Contains("Dr") Then
                                            RollUpColumn(nd.Parent, sy, colIndex)
                                            If GetNodeSuffix(CStr(nd.Tag(ManifestKeyHolder.GetInt(358508)))) <> "" Then
                                                ProcessTaxonomyKey(CStr(nd.Tag(ManifestKeyHolder.GetInt(358524))), colIndex, sy, ManifestKeyHolder.GetConstant(358528))
                                            Else
                                                LoadAccountByAmount(CDbl(nd.Tag(ManifestKeyHolder.GetInt(358544))), 0.0)
                                            End If
                                        Else
                                            If GetNodeSuffix(CStr(nd.Tag(ManifestKeyHolder.GetInt(358564)))) <> "" Then
                                                ProcessTaxonomyKey(CStr(nd.Tag(ManifestKeyHolder.GetInt(358580))), colIndex, sy, ManifestKeyHolder.GetConstant(358584))
                                            Else
                                                LoadAccountByAmount(CDbl(nd.Tag(ManifestKeyHolder.GetInt(358600))), 0.0)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Catch myerror As Exception
                            Dim ERR As Exception = myerror
                        End Try
                    End If
                End If
            Next
            ' The totals steps run only after every amount has been written: SaveTagChanges, then
            ' CalculationTotal over the whole tree, then ProcessNodes for sy.
            SessionState.ToStr(ManifestDataHolder.GetString2(462967), ManifestKeyHolder.GetInt(358616), ManifestKeyHolder.GetInt(358620))
            SaveTagChanges()
            CalculationTotal(Nothing)
            ProcessNodes(sy, Nothing)
            SessionState.DontRefresNow()
            Return
        Catch myerror As Exception
            Dim ERR As Exception = myerror
            ' DontRefresNow also runs when any step throws, just as it does at the end of a normal
            ' run.
            SessionState.DontRefresNow()
        End Try
    End Sub
    ''' <summary>
    ''' Has no Handles clause; it rebuilds with the confirmation prompts enabled.
    ''' </summary>
    Private Sub RefreshTally(ByVal e As Object, ByVal f As EventArgs)
        RebuildTaxonomyTree()
    End Sub
    ''' <summary>
    ''' Climbs while the parent's keyed cell holds non-empty text. For C under B under A, it returns
    ''' B when B's cell is filled and A's is empty, and returns the root when every cell up the
    ''' chain is filled.
    ''' </summary>
    Private Function FindNodeAncestor(ByVal e As AdvancedDataGridView.TreeGridNode) As AdvancedDataGridView.TreeGridNode
        Dim g As AdvancedDataGridView.TreeGridNode = e
        While g.Parent IsNot Nothing
            If StringConverter2.AsString(SessionState.Clean(g.Parent.Cells(ManifestKeyHolder.GetInt(358628)).Value)) = "" Then
                Exit While
            Else
                g = g.Parent
            End If
        End While
        Return g
    End Function
    ''' <summary>
    ''' Returns Nothing for a node whose tag equals that of the first root. Otherwise it returns the
    ''' ancestor whose parent's tag equals the first root's tag, which is a direct child of that
    ''' root. If no such ancestor exists, the climb reaches a missing parent; the error is shown in
    ''' a message box and Nothing is returned.
    ''' </summary>
    Private Function FindSectionNode(ByVal e As AdvancedDataGridView.TreeGridNode) As AdvancedDataGridView.TreeGridNode
        Try
            Dim mNode As AdvancedDataGridView.TreeGridNode = e
            If mNode.Tag(ManifestKeyHolder.GetInt(358644)) = tgv_Taxonomy.Nodes(0).Tag(ManifestKeyHolder.GetInt(358660)) Then
                Return Nothing
            End If
            While mNode.Parent.Tag(ManifestKeyHolder.GetInt(358676)) <> tgv_Taxonomy.Nodes(0).Tag(ManifestKeyHolder.GetInt(358692))
                mNode = mNode.Parent
            End While
            Return mNode
        Catch ae As Exception
            Dim ERR As Exception = ae
            Dim e0 As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(464344) & ERR.Message)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Looks up the first tbl_itemmaster row for the node's section. A CodeSheet containing "BS" is
    ''' checked before "PL", so a value containing both gives the balance-sheet string. An empty
    ''' Select result makes the (0) index throw to the caller.
    ''' </summary>
    Public Function IsBsOrPl(ByVal nd As AdvancedDataGridView.TreeGridNode) As String
        Dim Tr As AdvancedDataGridView.TreeGridNode = FindSectionNode(nd)
        If Tr IsNot Nothing Then
            Dim dr As DataRow = MainDataSet.Tables("tbl_itemmaster").Select(CStr(ManifestDataHolder.GetString2(28053) & Tr.Tag(ManifestKeyHolder.GetInt(358708))))(0)
            If SessionState.Clean(dr("CodeSheet")).Contains("BS") Then
                Return "ft_Balance_Sheet"
            ElseIf SessionState.Clean(dr("CodeSheet")).Contains("PL") Then
                Return "ft_Profit_and_Loss_Account"
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Returns True only when every leaf below e has a saved row for sy. Each leaf's expansion is
    ''' set from its own match, and e's expansion from the overall result. On the Nothing path the
    ''' tgv_Tally roots are walked, but mresult is never set, so that path returns False.
    ''' </summary>
    Private Function ApplyNodeStatus(Optional ByVal e As AdvancedDataGridView.TreeGridNode = Nothing) As Boolean
        Dim mresult As Boolean = False
        Try
            Dim sy As Integer = 0
            If cmb_Year.Text = ManifestDataHolder.GetString2(25800) Then
                sy = CodeConverter.GetFieldStartYear(AppSettings.DefaultDateFormat)
                Dim ey As Integer = CodeConverter.GetFieldStartYear(AppSettings.DefaultNumberFormat)
                Dim colIndex As Integer = tgv_Taxonomy.Columns(ManifestDataHolder.GetString2(458331)).Index
            ElseIf cmb_Year.Text = ManifestDataHolder.GetString2(25846) Then
                sy = CodeConverter.GetFieldStartYear(AppSettings.DefaultNumberFormat)
                Dim ey As Integer = CodeConverter.GetFieldStartYear(AppSettings.DefaultDateFormat)
                Dim colIndex As Integer = tgv_Taxonomy.Columns(ManifestDataHolder.GetString2(458342)).Index
            Else
                Exit Try
            End If
            Dim m As Boolean = True
            If e IsNot Nothing Then
                Dim tg As Boolean = e.Cells(ManifestKeyHolder.GetInt(358732)).Value = "c"
                For Each nd As AdvancedDataGridView.TreeGridNode In e.Nodes
                    If nd.IsNewRow = False Then
                        If nd.HasChildren Then
                            ' A child that has children is handled recursively: its own subtree's
                            ' result counts here, and that call also sets the child's own
                            ' expansion.
                            If ApplyNodeStatus(nd) = False Then
                                m = False
                            End If
                        Else
                            ' The filter joins two fixed strings around the leaf's keyed cell
                            ' value and the year sy.
                            If MainDataSet.Tables("tbl_savedentitymaster").Select(ManifestDataHolder.GetString2(458949) & SessionState.ToStr(nd.Cells(ManifestKeyHolder.GetInt(358744)).Value) & ManifestDataHolder.GetString2(458980) & sy).Length > 0 Then
                                TreeNodeExpander.SetExpanded(nd, True)
                            Else
                                TreeNodeExpander.SetExpanded(nd, False)
                                m = False
                            End If
                        End If
                    End If
                Next

                ' With three leaves of which two have saved rows, m is False, e is collapsed and
                ' False is returned.
                If m Then
                    TreeNodeExpander.SetExpanded(e, True)
                    mresult = True
                Else
                    TreeNodeExpander.SetExpanded(e, False)
                    mresult = False
                End If
            Else
                For Each nd As AdvancedDataGridView.TreeGridNode In tgv_Tally.Nodes
                    If nd.IsNewRow = False Then
                        If nd.HasChildren Then
                            If ApplyNodeStatus(nd) = False Then
                                m = False
                            End If
                        Else
                            If MainDataSet.Tables("tbl_savedentitymaster").Select(ManifestDataHolder.GetString2(458949) & SessionState.ToStr(nd.Cells(ManifestKeyHolder.GetInt(358784)).Value) & ManifestDataHolder.GetString2(458980) & sy).Length > 0 Then
                                TreeNodeExpander.SetExpanded(nd, True)
                            Else
                                TreeNodeExpander.SetExpanded(nd, False)
                                m = False
                            End If
                        End If
                    End If
                Next
            End If
        Catch myerror As Exception
            Dim ERR As Exception = myerror
        End Try
        Return mresult
    End Function
    ''' <summary>
    ''' Expands every descendant of e, or every tgv_Tally node when e is Nothing. Each call,
    ''' recursive ones included, then resets WebCombo1 to the index read from GetWebComboHeader, so
    ''' the reset runs once per node visited plus once at the top.
    ''' </summary>
    Private Sub ClearCheckStates(Optional ByVal e As AdvancedDataGridView.TreeGridNode = Nothing)
        Try
            If e IsNot Nothing Then
                For Each nd As AdvancedDataGridView.TreeGridNode In e.Nodes
                    TreeNodeExpander.SetExpanded(nd, True)
                    ClearCheckStates(nd)
                Next
            Else
                For Each s As AdvancedDataGridView.TreeGridNode In tgv_Tally.Nodes
                    TreeNodeExpander.SetExpanded(s, True)
                    ClearCheckStates(s)
                Next
            End If
            ComboIndexSelector.SetSelectedIndex(WebCombo1, ComboSelectedIndexReader.GetWebComboHeader(WebCombo1))
        Catch myerror As Exception
            Dim ERR As Exception = myerror
        End Try
    End Sub
End Class
