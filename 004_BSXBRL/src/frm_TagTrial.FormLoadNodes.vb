' Code behind a form that shows two tree grids, a taxonomy tree (tgv_Taxonomy) and a tally tree
' (tgv_Tally), and links nodes between them. Loading the form applies the theme, prepares session
' data, fills the combos and starts bkw_FillTree, which fills the taxonomy tree in the background.
' Double-clicking a taxonomy node runs HandleNodeAction, which picks one route: split pending
' entries, save a tally record, link a schedule, or validate and commit a mapping. IndexNodePaths
' builds _nodeIndexPaths, a lookup from node key to full index path, and LoadTallyRows uses it to
' decide which rows have nodes in the tree. Several routines use form fields such as _isDirty,
' _isScheduleLinked and _isLoading as flags around combo changes and layout.
Imports AdvancedDataGridView
Imports App

Partial Public Class frm_TagTrial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the routes in a fixed order, and each early branch returns, so only one route runs
    ''' per call. Pending nodes above the threshold take priority, then a set _currentNodeKey, then
    ''' schedule linking, then the colour and child test on the current taxonomy node.
    ''' </summary>
    Private Sub HandleNodeAction()
        Try
            If _pendingNodes.Count > EnumLookup.GetInt(354668) Then
                Dim count As Integer = _pendingNodes.Count
                ' The dialog result is compared as an integer. Only the matching answer splits the
                ' entries, but the method returns either way, so the later routes never run while
                ' too many nodes are pending.
                If CInt(MessageBox.Show(count.ToString() & ManifestDataHolder.GetString2(460522), ManifestDataHolder.GetString2(457092),
                          CType(EnumLookup.GetInt(354672), MessageBoxButtons), CType(EnumLookup.GetInt(354676), MessageBoxIcon))) = EnumLookup.GetInt(354680) Then
                    SplitSelectedEntries()
                End If
                Return
            End If

            ' Cells is held as Object, so indexing is late-bound. The chosen cell's value becomes
            ' the row id that IsRowIncluded follows to its data row, and that result sets
            ' IsCredit.
            Dim nodeCells As Object = tgv_Taxonomy.CurrentNode.Cells
            If IsRowIncluded(IntConverter.ToInteger(nodeCells(EnumLookup.GetInt(354692)))) Then
                IsCredit = EnumLookup.GetInt(354696) <> 0
            Else
                IsCredit = EnumLookup.GetInt(354700) <> 0
            End If

            ' With a current key set, the node's cell text is copied into _lastErrorMessage just
            ' before SaveTallyRecord runs. This branch ends the action, so no mapping is
            ' attempted.
            If StringConverter2.AsString(_currentNodeKey) <> "" Then
                Dim currentCells As Object = tgv_Taxonomy.CurrentNode.Cells
                _lastErrorMessage = StringConverter.ToText(currentCells(EnumLookup.GetInt(354716)))
                SaveTallyRecord()
                Return
            End If

            ' LinkScheduleNode works as a mode flag. While the modal frm_ScheduleNo is open, the
            ' target node sits in LinkScheduleNodeWith. Both fields are cleared once the dialog
            ' closes, whatever it returns, so the next double-click goes back to normal handling.
            If LinkScheduleNode IsNot Nothing Then
                LinkScheduleNodeWith = tgv_Taxonomy.CurrentNode
                FormRegistry.ScheduleNoForm = New frm_ScheduleNo()
                Dim dialogResult As DialogResult = FormRegistry.ScheduleNoForm.ShowDialog()
                LinkScheduleNode = Nothing
                LinkScheduleNodeWith = Nothing
                Return
            End If

            ' VB's Or and And evaluate both operands, so GetDefaultCellStyle and GetStyle run even
            ' when the first colour test already decides. Nodes that fail the colour or child test
            ' go to RefreshNodeMapping instead.
            If (DefaultColorMatcher.AreEqual(StyleColorReader.GetColor(DefaultCellStyleReader.GetDefaultCellStyle(tgv_Taxonomy.CurrentNode)), NodeStyleColorProvider.CreateDefault()) Or
                ObjectEqualityChecker.AreEqual(StyleColorReader.GetColor(CellStyleGetter.GetStyle(tgv_Taxonomy.CurrentNode.Cells(EnumLookup.GetInt(354720)))), ForeColorProvider.GetColor())) And
                If(tgv_Taxonomy.CurrentNode.HasChildren, 1, 0) = EnumLookup.GetInt(354724) Then
                ' Result 0 from ValidateCurrentSelection commits: totals are recomputed and saved.
                ' If _lastNode is set, it is refreshed and cleared and a second save follows, and
                ' then the current tally node is refreshed.
                If ValidateNodeMove(tgv_Tally.CurrentNode, tgv_Taxonomy.CurrentNode) Then
                    Dim result As Integer = ValidateCurrentSelection()
                    If result = 0 Then
                        UpdateTaxonomyTotals(Nothing, Nothing)
                        SaveTagChanges()
                        If _lastNode IsNot Nothing Then
                            RefreshTallyNodes(_lastNode)
                            _lastNode = Nothing
                            SaveTagChanges()
                        End If
                        RefreshTallyNodes(tgv_Tally.CurrentNode)
                    ElseIf result = EnumLookup.GetInt(354728) Then
                        If CInt(MessageBox.Show(ManifestDataHolder.GetString2(361577), ManifestDataHolder.GetString2(379441),
                                  CType(EnumLookup.GetInt(354732), MessageBoxButtons), CType(EnumLookup.GetInt(354736), MessageBoxIcon))) = EnumLookup.GetInt(354740) Then
                            RefreshTallyNodes(Nothing)
                            ContextMenuStrip2.Show(tgv_Taxonomy, _lastMouseX, _lastMouseY)
                            Return
                        End If
                    ElseIf result = EnumLookup.GetInt(354744) Then
                        ContextMenuStrip2.Show(tgv_Taxonomy, _lastMouseX, _lastMouseY)
                        Return
                    ElseIf result = EnumLookup.GetInt(354748) Then
                        If CInt(MessageBox.Show(ManifestDataHolder.GetString2(361577), ManifestDataHolder.GetString2(379441),
                                  CType(EnumLookup.GetInt(354752), MessageBoxButtons), CType(EnumLookup.GetInt(354756), MessageBoxIcon))) = EnumLookup.GetInt(354760) Then
                            RefreshTallyNodes(Nothing)
                            UpdateTaxonomyTotals(Nothing, Nothing)
                            SaveTagChanges()
                            If _lastNode IsNot Nothing Then
                                RefreshTallyNodes(_lastNode)
                                _lastNode = Nothing
                                SaveTagChanges()
                            End If
                            RefreshTallyNodes(Nothing)
                        End If
                    End If
                End If
                ' Runs after every pass through the validation path, including a failed move check
                ' or an unmatched result code. Branches that show the context menu return before
                ' reaching it.
                RefreshNodeIcons(tgv_Taxonomy.CurrentNode.Parent)
            Else
                ' Nodes whose colour or child test fails are handed to RefreshNodeMapping, and no
                ' validation takes place.
                RefreshNodeMapping(tgv_Taxonomy.CurrentNode)
            End If
        Catch ex As Exception
            ' Any exception is shown to the user and not rethrown, so a failed action leaves
            ' whatever state the steps before it had already changed.
            Dim msgResult As DialogResult = MsgBoxCS.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Before an edit starts, the current node's cell text, cleaned and normalised, is kept in
    ''' _currentCellText. The value from before the edit therefore stays available after the cell
    ''' changes.
    ''' </summary>
    Private Sub CaptureCellText(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles tgv_Taxonomy.CellBeginEdit
        _currentCellText = StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(tgv_Taxonomy.CurrentNode.Cells(EnumLookup.GetInt(354764)).Value)))
    End Sub

    ''' <summary>
    ''' With no argument, the method clears the index and walks everything under one fixed top-level
    ''' node. With a node, it walks that node's descendants, depth first in tree order. The first
    ''' node seen with a given key keeps its path: if A (key k) has a child B (key k), only A's path
    ''' is stored. Each level has its own Try, so an exception ends only that subtree's walk, and
    ''' the index stays partial without any error shown.
    ''' </summary>
    Private Sub IndexNodePaths(Optional ByVal Node As TreeGridNode = Nothing)
        Try
            If Node Is Nothing Then
                _nodeIndexPaths.Clear()
                For Each N As TreeGridNode In tgv_Taxonomy.Nodes(EnumLookup.GetInt(354768)).Nodes
                    Dim nodeCells As Object = N.Cells
                    ' The indexer must return Nothing for an absent key. That is how duplicates
                    ' are detected before Add.
                    If _nodeIndexPaths(KeyConverter.ToKey(nodeCells(EnumLookup.GetInt(354780)))) Is Nothing Then
                        Dim keyCells As Object = N.Cells
                        _nodeIndexPaths.Add(KeyConverter.ToKey(keyCells(EnumLookup.GetInt(354792))), tgv_Taxonomy.FullIndexPath(N))
                    End If
                    IndexNodePaths(N)
                Next
            Else
                For Each n1 As TreeGridNode In Node.Nodes
                    Dim nodeCells As Object = n1.Cells
                    If _nodeIndexPaths(KeyConverter.ToKey(nodeCells(EnumLookup.GetInt(354804)))) Is Nothing Then
                        Dim keyCells As Object = n1.Cells
                        _nodeIndexPaths.Add(KeyConverter.ToKey(keyCells(EnumLookup.GetInt(354816))), tgv_Taxonomy.FullIndexPath(n1))
                    End If
                    IndexNodePaths(n1)
                Next
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Bound to CellDoubleClick despite its name, so a single click does nothing here.
    ''' </summary>
    Private Sub OnCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles tgv_Taxonomy.CellDoubleClick
        HandleNodeAction()
    End Sub

    Private Function GetNodeCode(ByVal Node As TreeGridNode) As String
        Try
            Return StringConverter.ToText(Node.Cells(EnumLookup.GetInt(354820)).Value)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reads one of two columns depending on whether the first cell, once cleaned, is empty. Any
    ''' failure, such as a Nothing node, returns "".
    ''' </summary>
    Private Function GetNodeLabel2(ByVal Node As TreeGridNode) As String
        Try
            If StringConverter2.AsString(SessionState.Clean(Node.Cells(EnumLookup.GetInt(354824)).Value)) = "" Then
                Return StringConverter.ToText(Node.Cells(EnumLookup.GetInt(354832)).Value)
            Else
                Return StringConverter.ToText(Node.Cells(EnumLookup.GetInt(354836)).Value)
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' A conversion failure or a missing node returns a fixed constant instead of throwing.
    ''' </summary>
    Private Function GetNodeAmount(ByVal Node As TreeGridNode) As Double
        Try
            Return DoubleConverter.ToDouble(Node.Cells(EnumLookup.GetInt(354840)).Value)
        Catch ex As Exception
            Return EnumLookup.GetConstant(354844)
        End Try
    End Function

    Private Function GetNodeLabel(ByVal Node As TreeGridNode) As String
        Try
            Dim intDataheader As Integer = EnumLookup.GetInt(354852)
            ' The looked-up start value is replaced at once by the index of the named column. If
            ' that column does not exist, the call throws and the caller gets "".
            intDataheader = tgv_Taxonomy.Columns(ManifestDataHolder.GetString2(135666)).Index
            Return StringConverter.ToText(Node.Cells(intDataheader).Value)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Function GetParentNodeLabel(ByVal Node As TreeGridNode) As String
        Try
            Dim intDataheader As Integer = EnumLookup.GetInt(354856)
            intDataheader = tgv_Taxonomy.Columns(ManifestDataHolder.GetString2(27604)).Index
            Return StringConverter.ToText(Node.Parent.Cells(intDataheader).Value)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Climbs from the node until its parent's cell equals the same cell of the first root node,
    ''' then returns the climbing node's text. For C under B under A under Root, it moves from C to
    ''' B to A, and A's parent matches, so A's text is returned. The match is by cell value, so an
    ''' ancestor with the same value also stops the climb. A node with no parent throws inside the
    ''' Try and yields "", which is the only other way out of the loop.
    ''' </summary>
    Private Function GetTopLevelNodeText(ByVal Node As TreeGridNode) As String
        Dim ff As TreeGridNode = Node
        Dim intDataheader As Integer = EnumLookup.GetInt(354860)
        intDataheader = tgv_Taxonomy.Columns(ManifestDataHolder.GetString2(27604)).Index

        Do
            Try
                If ff.Parent.Cells(EnumLookup.GetInt(354864)).Value = tgv_Taxonomy.Nodes(EnumLookup.GetInt(354868)).Cells(EnumLookup.GetInt(354872)).Value Then
                    Return StringConverter.ToText(ff.Cells(intDataheader).Value)
                Else
                    ff = ff.Parent
                End If
            Catch ex As Exception
                Return ""
            End Try
        Loop
    End Function

    Private Sub HandleFormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose(EnumLookup.GetInt(354880) <> 0)
    End Sub

    Private Sub btn_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Branches are tested in order and the first match wins. Key codes are compared as integers
    ''' with looked-up values, and And evaluates both operands.
    ''' </summary>
    Private Sub HandleKeyDown2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tgv_Tally.KeyDown
        If CInt(e.KeyCode) = EnumLookup.GetInt(354884) Then
            OnOpenVoucherClick(Nothing, Nothing)
        ElseIf CInt(e.KeyCode) = EnumLookup.GetInt(354888) And If(tgv_Tally.CurrentNode Is Nothing, 1, 0) = EnumLookup.GetInt(354892) Then
            ' Leaf tally nodes are split directly. A parent node is split only when
            ' HasTallyEntries finds entries for its cell text.
            If tgv_Tally.CurrentNode.HasChildren = False Then
                OnSplitEntryClick(Nothing, Nothing)
            Else
                If HasTallyEntries(StringConverter.ToText(tgv_Tally.CurrentNode.Cells(EnumLookup.GetInt(354896)).Value)) Then
                    SplitTallyEntry(Nothing, Nothing)
                End If
            End If
        ElseIf e.Alt And CInt(e.KeyCode) = EnumLookup.GetInt(354900) Then
        ElseIf e.Alt And e.Shift And CInt(e.KeyCode) = EnumLookup.GetInt(354904) Then
            Me.OnPresentationClick(Nothing, Nothing)
        ElseIf e.Alt And e.Shift And CInt(e.KeyCode) = EnumLookup.GetInt(354908) Then
            ' The schedule level comes from AppSettings.Original or AppSettings.Current, depending
            ' on the year combo text. Any other text returns without loading.
            Dim Schlvl As Integer = EnumLookup.GetInt(354912)
            If cmb_Year.Text = ManifestDataHolder.GetString2(25800) Then
                Schlvl = CInt(AppSettings.Original)
            ElseIf cmb_Year.Text <> ManifestDataHolder.GetString2(25846) Then
                Return
            Else
                Schlvl = CInt(AppSettings.Current)
            End If

            Call LoadScheduleLevel(Schlvl, EnumLookup.GetInt(354924) <> 0)
        ElseIf e.Alt And e.Shift And CInt(e.KeyCode) = EnumLookup.GetInt(354928) Then
            Me.LoadTallyRows()
        ElseIf e.Alt And e.Shift And CInt(e.KeyCode) = EnumLookup.GetInt(354932) Then
            Try
                If HasImportableData() Then
                    Call HandleActionClick(Nothing, Nothing)
                End If
            Catch Ex As Exception
                Dim msgResult As DialogResult = MsgBoxCS.Show(Ex.Message)
            End Try

        End If
    End Sub

    Private Sub EmptyHandler()

    End Sub

    ''' <summary>
    ''' Nodes whose codes pass the label and header checks are collected first and expanded only
    ''' after the loop, so expansion never changes the rows being scanned. Failures anywhere are
    ''' swallowed.
    ''' </summary>
    Private Sub LoadTallyRows()
        Try
            ComboIndexSelector.SetSelectedIndex(WebCombo1, EnumLookup.GetInt(354936))
            Dim tw As DataView = New DataView(MainDataSet.Tables(ManifestDataHolder.GetString2(307736)))
            ' ToTable's first argument is the distinct flag, so with it set each pair of the two
            ' named column values appears once.
            Dim FinalTable As DataTable = tw.ToTable(EnumLookup.GetInt(354940) <> 0, ManifestDataHolder.GetString2(157765), ManifestDataHolder.GetString2(219702))
            Dim ARR As ArrayList = New ArrayList
            For Each dr As DataRow In FinalTable.Rows
              ' This Try sits inside the row loop, so a bad row is skipped and the scan goes on.
              Try
                If _nodeIndexPaths(dr(ManifestDataHolder.GetString2(157765))) IsNot Nothing Then

                    ' The ?. operator gives Nothing when no tally node is found. VB string
                    ' equality treats Nothing as "", so a missing label equals an empty one in the
                    ' comparison below.
                    Dim Elementtagbl As String = CStr(FindTallyNode(FindOrdinalByCode(StringConverter.ToText(dr(ManifestDataHolder.GetString2(157765)))))?.Cells(0).Value)
                    Dim allowedValue As Integer = CInt(NumberConverter.Format(SessionState.Clean(dr(ManifestDataHolder.GetString2(219702)))))

                    Dim dRows() As DataRow = MainDataSet.Tables(ManifestDataHolder.GetString2(307736)).Select(ManifestDataHolder.GetString2(12669) & SessionState.ToStr(dr(ManifestDataHolder.GetString2(157765))) & ManifestDataHolder.GetString2(12688))

                    For Each ddR As DataRow In dRows
                        If _nodeIndexPaths(ddR(ManifestDataHolder.GetString2(21113))) IsNot Nothing Then

                            Dim Element_lbl As String = CStr(FindTallyNode(FindOrdinalByCode(StringConverter.ToText(ddR(ManifestDataHolder.GetString2(21113)))))?.Cells(0).Value)
                            Dim accHeader As Integer = CInt(NumberConverter.Format(SessionState.Clean(ddR(ManifestDataHolder.GetString2(219702)))))
                            ' And binds tighter than Or, so this reads as (labels equal And header
                            ' X) Or (labels differ And header Y).
                            If Element_lbl = Elementtagbl And accHeader = EnumLookup.GetInt(354968) Or Element_lbl <> Elementtagbl And accHeader = EnumLookup.GetInt(354980) Then
                                Dim exttemp As Integer = ARR.Add(FindTaxonomyNodeByKey(StringConverter.ToText(ddR(ManifestDataHolder.GetString2(21113)))))
                            End If
                        End If
                    Next
                End If
              Catch ex As Exception
              End Try
            Next
            ' Each collected taxonomy node is passed to ExpandNodePath, in the order collected.
            For i As Integer = EnumLookup.GetInt(354992) To ARR.Count - EnumLookup.GetInt(354988)
                ExpandNodePath(ARR.Item(i))
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Passes the node's default cell style and AlertStyle's colour to ChildNodeAdder.AddNode, then
    ''' repeats for each ancestor. The recursion stops at a node whose Parent is Nothing, so the
    ''' whole chain up to the top gets the same treatment.
    ''' </summary>
    Private Sub ExpandNodePath(ByVal Node As TreeGridNode)
        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(Node), AlertStyle.GetColor())
        If Node.Parent IsNot Nothing Then
            ExpandNodePath(Node.Parent)
        End If
    End Sub

    Private Sub LoadLayout()
        _isLoading = EnumLookup.GetInt(355000) <> 0

        ' The saved splitter position is the first line of a file beside the application. It is
        ' applied only when its numeric value differs from a fixed constant, and the Finally
        ' closes the reader even if the read or conversion fails.
        If FileIO.FileSystem.FileExists(AppPaths2.GetAppPath() & ManifestDataHolder.GetString2(460796)) Then
            Dim objFileReader As System.IO.StreamReader = TextFileOpener.OpenReader(AppPaths2.GetAppPath() & ManifestDataHolder.GetString2(460796))
            Try
            Dim inputLine As String = objFileReader.ReadLine()
            If NumberConverter.Format(inputLine) <> EnumLookup.GetConstant(355004) Then
                SplitContainer1.SplitterDistance = CInt(NumberConverter.Format(inputLine))
            End If
            Finally
            objFileReader.Close()
            objFileReader.Dispose()
            End Try
        End If

        Try
            ' Widths scale with the panel: width = CInt((panel width − margin) × factor). With a
            ' panel of 1000, a margin of 20 and a factor of 0.3, that gives CInt(980 × 0.3) = 294.
            ' Any failure leaves the remaining columns at their old widths.
            tgv_Taxonomy.Columns(EnumLookup.GetInt(355012)).Width = CInt((SplitContainer1.Panel2.Width - EnumLookup.GetInt(355016)) * EnumLookup.GetConstant(355020))
            tgv_Taxonomy.Columns(EnumLookup.GetInt(355028)).Width = CInt((SplitContainer1.Panel2.Width - EnumLookup.GetInt(355032)) * EnumLookup.GetConstant(355036))
            tgv_Taxonomy.Columns(EnumLookup.GetInt(355044)).Width = CInt((SplitContainer1.Panel2.Width - EnumLookup.GetInt(355048)) * EnumLookup.GetConstant(355052))
            tgv_Taxonomy.Columns(EnumLookup.GetInt(355060)).Width = CInt((SplitContainer1.Panel2.Width - EnumLookup.GetInt(355064)) * EnumLookup.GetConstant(355068))
            If tgv_Tally.Columns(EnumLookup.GetInt(355076)).Visible Then
                tgv_Tally.Columns(EnumLookup.GetInt(355080)).Width = EnumLookup.GetInt(355084)
                tgv_Tally.Columns(EnumLookup.GetInt(355088)).Width = CInt((SplitContainer1.Panel1.Width - EnumLookup.GetInt(355092)) * EnumLookup.GetConstant(355096))
                tgv_Tally.Columns(EnumLookup.GetInt(355104)).Width = EnumLookup.GetInt(355108)
                tgv_Tally.Columns(EnumLookup.GetInt(355112)).Width = CInt((SplitContainer1.Panel1.Width - EnumLookup.GetInt(355116)) * EnumLookup.GetConstant(355120))
                tgv_Tally.Columns(EnumLookup.GetInt(355128)).Width = EnumLookup.GetInt(355132)
                tgv_Tally.Columns(EnumLookup.GetInt(355136)).Width = CInt((SplitContainer1.Panel1.Width - EnumLookup.GetInt(355140)) * EnumLookup.GetConstant(355144))
                ' The last column takes what is left. With a panel of 800, a margin of 30 and the
                ' six other columns totalling 600, it gets 170, so the columns fill the panel
                ' exactly.
                tgv_Tally.Columns(EnumLookup.GetInt(355152)).Width = SplitContainer1.Panel1.Width - EnumLookup.GetInt(355156) -
                    (tgv_Tally.Columns(EnumLookup.GetInt(355160)).Width + tgv_Tally.Columns(EnumLookup.GetInt(355164)).Width +
                     tgv_Tally.Columns(EnumLookup.GetInt(355168)).Width + tgv_Tally.Columns(EnumLookup.GetInt(355172)).Width +
                     tgv_Tally.Columns(EnumLookup.GetInt(355176)).Width + tgv_Tally.Columns(EnumLookup.GetInt(355180)).Width)
            Else
                ' When the checked column is hidden, only two widths are set and the third takes
                ' the remainder in the same way.
                tgv_Tally.Columns(EnumLookup.GetInt(355184)).Width = EnumLookup.GetInt(355188)
                tgv_Tally.Columns(EnumLookup.GetInt(355192)).Width = CInt((SplitContainer1.Panel1.Width - EnumLookup.GetInt(355196)) * EnumLookup.GetConstant(355200))
                tgv_Tally.Columns(EnumLookup.GetInt(355208)).Width = SplitContainer1.Panel1.Width - EnumLookup.GetInt(355212) -
                    (tgv_Tally.Columns(EnumLookup.GetInt(355216)).Width + tgv_Tally.Columns(EnumLookup.GetInt(355220)).Width)
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Steps run in order: window state, theme, a session block that writes the report only when
    ''' its file is missing, table building, data loading and combo filling. _isScheduleLinked and
    ''' _isDirty are assigned before and after their combo selections. GetData failures are ignored
    ''' so loading continues.
    ''' </summary>
    Private Sub HandleFormLoad(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.WindowState = CType(EnumLookup.GetInt(355224), FormWindowState)
        Dim Theem As FormResizer.SetTheem = New FormResizer.SetTheem
        Theem.ApplyTheme(Me, CType(EnumLookup.GetInt(355228), FormResizer.ThemeType))

        SessionState.Begin(EnumLookup.GetInt(355232), EnumLookup.GetInt(355236))
        If Not FileIO.FileSystem.FileExists(AppPaths2.GetAppPath() & ManifestDataHolder.GetString2(157249)) Then
            WriteReport()
        End If
        SessionState.ToStr(ManifestDataHolder.GetString2(460823), EnumLookup.GetInt(355240), EnumLookup.GetInt(355244))
        SessionState.Complete()
        BuildTables()

        _isScheduleLinked = EnumLookup.GetInt(355248) <> 0
        ComboIndexSelector.SetSelectedIndex(cmb_LvlOfRounding, AppSettings.DayFilter)
        _isScheduleLinked = EnumLookup.GetInt(355252) <> 0
        SessionState.ToStr(ManifestDataHolder.GetString2(321362), EnumLookup.GetInt(355256), EnumLookup.GetInt(355260))

        Try
            GetData()
        Catch ex As Exception
        End Try
        Call PopulateProductCombo()
        _isDirty = EnumLookup.GetInt(355264) <> 0
        ComboIndexSelector.SetSelectedIndex(cmb_Year, EnumLookup.GetInt(355268))
        _isDirty = EnumLookup.GetInt(355272) <> 0
        tgv_Taxonomy.Nodes.Clear()

        ' RunWorkerAsync returns at once, so the focus call runs before the tree has been filled.
        ' It throws if the worker is already busy.
        bkw_FillTree.RunWorkerAsync()
        Dim focused As Boolean = tgv_Taxonomy.Focus()

    End Sub

    ''' <summary>
    ''' Finds the data row by id. If its code column is empty after cleaning, it recurses on the row
    ''' id stored in another column. Otherwise it checks whether the normalised code contains a
    ''' fixed fragment. For example, row 7 with an empty code pointing to row 3 gets row 3's result.
    ''' A missing row makes the indexer throw, and the fixed fallback is returned.
    ''' </summary>
    Private Function IsRowIncluded(ByVal row As Integer) As Boolean
        Try
            If SessionState.Clean(MainDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(28053) & row.ToString())(EnumLookup.GetInt(355276))(ManifestDataHolder.GetString2(157765))) = "" Then
                Return IsRowIncluded(CInt(SessionState.Clean(MainDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(28053) & row.ToString())(EnumLookup.GetInt(355284))(ManifestDataHolder.GetString2(128536)))))
            ElseIf StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(MainDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(28053) & row.ToString())(EnumLookup.GetInt(355288))(ManifestDataHolder.GetString2(157765)))), ManifestDataHolder.GetString2(219817)) Then
                Return EnumLookup.GetInt(355292) <> 0
            Else
                Return EnumLookup.GetInt(355296) <> 0
            End If

        Catch ex As Exception
            Return EnumLookup.GetInt(355300) <> 0
        End Try

    End Function

    ''' <summary>
    ''' Runs the same contains test with a different fragment. There is no recursion and no Try, so
    ''' a missing row throws to the caller.
    ''' </summary>
    Private Function IsRowFlagged(ByVal row As Integer) As Boolean
        If StringMatcher.Contains(TextNormalizer.Normalize(SessionState.Clean(MainDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(28053) & row.ToString())(EnumLookup.GetInt(355304))(ManifestDataHolder.GetString2(157765)))), ManifestDataHolder.GetString2(219814)) Then
            Return EnumLookup.GetInt(355308) <> 0
        Else
            Return EnumLookup.GetInt(355312) <> 0
        End If
    End Function

End Class
