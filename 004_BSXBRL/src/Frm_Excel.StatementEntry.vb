' Maps nodes of the secondary tree grid to statement entries by adding rows to dt_SaveData and
' then recomputing three totals on a total node. SaveNodeEntry either stores one supplied text
' value (the BSPL, CI and SOCE branches) or, given a spreadsheet selection, stores two or three
' numbers read around that selection and adds each one into a cell of the node. Every branch then
' calls SaveNodeTotals, accepts the table changes, re-sums three columns over a filtered set of
' secondary-tree nodes into the total node, and passes it to SaveNodeValues2. HandleNodeActivation
' runs on cell activation; it either advances a two-step link held in _selectedCode and
' _pendingDescription, or acts on the node's style colour by toggling expansion or saving
' according to GetSelectionStatus. The mouse handlers record pointer positions used to place a
' context menu and to drag Panel1.
Imports System.Data.OleDb
Imports DevExpress.Spreadsheet
Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The branches are tested in a fixed order (BSPL, CI, SOCE, then cellRef), and each ends the
    ''' method, so at most one of them runs. If all three strings are empty and cellRef is Nothing,
    ''' nothing is written. Every branch reads the cells of totalNode and of
    ''' tgv_Taxonomy.CurrentNode, so both must be non-null.
    ''' </summary>
    Private Sub SaveNodeEntry(ByVal node As TreeGridNode, ByVal cellRef As Object, ByVal totalNode As TreeGridNode, Optional BSPL As String = "", Optional CI As String = "", Optional SOCE As String = "")
        ' The text-value branch adds exactly one row. The value goes into the row and is also
        ' copied into a cell of node. The two reference columns are set to empty strings because
        ' no spreadsheet cell backs this value.
        If BSPL <> "" Then
            Dim row As DataRow = dt_SaveData.NewRow()
            row(ManifestDataHolder.GetString2(21383)) = BSPL
            node.Cells(ManifestKeyHolder.GetInt(231176)).Value = row(ManifestDataHolder.GetString2(21383))
            ' The key column is built by joining the node's ElementNode FullPath with a cell value
            ' of totalNode and passing the result to MemberInvoker2.InvokeSheetMember with fixed
            ' arguments. Every row in every branch builds it the same way.
            row(ManifestDataHolder.GetString2(135666)) = MemberInvoker2.InvokeSheetMember(CType(NodeAccessor.GetCells(node), ElementNode).FullPath & NodeAccessor.GetCells(totalNode)(ManifestKeyHolder.GetInt(231188)), Nothing, ManifestDataHolder.GetString2(76585), New Object() {ManifestDataHolder.GetString2(330669), ManifestDataHolder.GetString2(12799)}, Nothing, Nothing, Nothing)
            row(ManifestDataHolder.GetString2(53881)) = AppSettings.DefaultDateFormat
            row(ManifestDataHolder.GetString2(219197)) = ""
            row(ManifestDataHolder.GetString2(218258)) = ""
            row(ManifestDataHolder.GetString2(362122)) = tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(231204)).Value
            row(ManifestDataHolder.GetString2(351251)) = _activeSheetName
            row(ManifestDataHolder.GetString2(362101)) = _periodCode
            dt_SaveData.Rows.Add(row)
            ' Rows are added before SaveNodeTotals and AcceptChanges run, so both see the new entry.
            SaveNodeTotals(node, totalNode)
            TableChangesAccepter.AcceptChanges(dt_SaveData)

            ' The totals are rebuilt from their starting constants on every call rather than
            ' adjusted by the new entry, so repeated saves do not count the same nodes twice. For
            ' example, if two nodes pass the filter with first-column values 100 and 250,
            ' firstTotal ends as its start value plus 350.
            Dim firstTotal As Double = ManifestKeyHolder.GetConstant(231208)
            Dim secondTotal As Double = ManifestKeyHolder.GetConstant(231216)
            Dim thirdTotal As Double = ManifestKeyHolder.GetConstant(231224)
            ' Each top-level node of SecondaryTree that passes the Where predicate is mapped by
            ' Select to the node whose cells are summed. ToList takes a snapshot of that set
            ' before the loop starts.
            For Each child As TreeGridNode In Me.SecondaryTree.Nodes.Where(AddressOf TreeNodeDelegateCache.Instance.HasAnyLargeAmount).Select(AddressOf TreeNodeDelegateCache.Instance.SelectLargeAmountNode).ToList()
                ' Each cell value goes through SessionState.Clean and then NumberConverter.Format,
                ' and the result is added as a number. The same conversion is applied to all three
                ' columns.
                firstTotal += NumberConverter.Format(SessionState.Clean(child.Cells(ManifestKeyHolder.GetInt(231232)).Value))
                secondTotal += NumberConverter.Format(SessionState.Clean(child.Cells(ManifestKeyHolder.GetInt(231236)).Value))
                thirdTotal += NumberConverter.Format(SessionState.Clean(child.Cells(ManifestKeyHolder.GetInt(231240)).Value))
            Next
            totalNode.Cells(ManifestKeyHolder.GetInt(231244)).Value = firstTotal
            totalNode.Cells(ManifestKeyHolder.GetInt(231248)).Value = secondTotal
            totalNode.Cells(ManifestKeyHolder.GetInt(231252)).Value = thirdTotal
            ' Runs only after all three totals are written, so the values it receives include this
            ' entry's effect.
            SaveNodeValues2(totalNode)
            Exit Sub
        End If

        ' Works the same way as the BSPL branch, but tags the row with DefaultNumberFormat and
        ' sums a different filtered set of nodes (HasAnyNegativeAmount /
        ' SelectNegativeAmountNode).
        If CI <> "" Then
            Dim row As DataRow = dt_SaveData.NewRow()
            row(ManifestDataHolder.GetString2(21383)) = CI
            node.Cells(ManifestKeyHolder.GetInt(231260)).Value = row(ManifestDataHolder.GetString2(21383))
            row(ManifestDataHolder.GetString2(135666)) = MemberInvoker2.InvokeSheetMember(CType(NodeAccessor.GetCells(node), ElementNode).FullPath & NodeAccessor.GetCells(totalNode)(ManifestKeyHolder.GetInt(231272)), Nothing, ManifestDataHolder.GetString2(76585), New Object() {ManifestDataHolder.GetString2(330669), ManifestDataHolder.GetString2(12799)}, Nothing, Nothing, Nothing)
            row(ManifestDataHolder.GetString2(53881)) = AppSettings.DefaultNumberFormat
            row(ManifestDataHolder.GetString2(219197)) = ""
            row(ManifestDataHolder.GetString2(218258)) = ""
            row(ManifestDataHolder.GetString2(362122)) = tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(231288)).Value
            row(ManifestDataHolder.GetString2(351251)) = _activeSheetName
            row(ManifestDataHolder.GetString2(362101)) = _periodCode
            dt_SaveData.Rows.Add(row)
            SaveNodeTotals(node, totalNode)
            TableChangesAccepter.AcceptChanges(dt_SaveData)

            Dim firstTotal As Double = ManifestKeyHolder.GetConstant(231292)
            Dim secondTotal As Double = ManifestKeyHolder.GetConstant(231300)
            Dim thirdTotal As Double = ManifestKeyHolder.GetConstant(231308)
            For Each child As TreeGridNode In Me.SecondaryTree.Nodes.Where(AddressOf TreeNodeDelegateCache.Instance.HasAnyNegativeAmount).Select(AddressOf TreeNodeDelegateCache.Instance.SelectNegativeAmountNode).ToList()
                firstTotal += NumberConverter.Format(SessionState.Clean(child.Cells(ManifestKeyHolder.GetInt(231316)).Value))
                secondTotal += NumberConverter.Format(SessionState.Clean(child.Cells(ManifestKeyHolder.GetInt(231320)).Value))
                thirdTotal += NumberConverter.Format(SessionState.Clean(child.Cells(ManifestKeyHolder.GetInt(231324)).Value))
            Next
            totalNode.Cells(ManifestKeyHolder.GetInt(231328)).Value = firstTotal
            totalNode.Cells(ManifestKeyHolder.GetInt(231332)).Value = secondTotal
            totalNode.Cells(ManifestKeyHolder.GetInt(231336)).Value = thirdTotal
            SaveNodeValues2(totalNode)
            Exit Sub
        End If

        ' Works the same way as the other text branches, but tags the row with
        ' DefaultCurrencyFormat and sums the nodes chosen by HasAnyAmountBeyondThreshold /
        ' SelectThresholdNode.
        If SOCE <> "" Then
            Dim row As DataRow = dt_SaveData.NewRow()
            row(ManifestDataHolder.GetString2(21383)) = SOCE
            node.Cells(ManifestKeyHolder.GetInt(231344)).Value = row(ManifestDataHolder.GetString2(21383))
            row(ManifestDataHolder.GetString2(135666)) = MemberInvoker2.InvokeSheetMember(CType(NodeAccessor.GetCells(node), ElementNode).FullPath & NodeAccessor.GetCells(totalNode)(ManifestKeyHolder.GetInt(231356)), Nothing, ManifestDataHolder.GetString2(76585), New Object() {ManifestDataHolder.GetString2(330669), ManifestDataHolder.GetString2(12799)}, Nothing, Nothing, Nothing)
            row(ManifestDataHolder.GetString2(53881)) = AppSettings.DefaultCurrencyFormat
            row(ManifestDataHolder.GetString2(219197)) = ""
            row(ManifestDataHolder.GetString2(218258)) = ""
            row(ManifestDataHolder.GetString2(362122)) = tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(231372)).Value
            row(ManifestDataHolder.GetString2(351251)) = _activeSheetName
            row(ManifestDataHolder.GetString2(362101)) = _periodCode
            dt_SaveData.Rows.Add(row)
            SaveNodeTotals(node, totalNode)
            TableChangesAccepter.AcceptChanges(dt_SaveData)

            Dim firstTotal As Double = ManifestKeyHolder.GetConstant(231376)
            Dim secondTotal As Double = ManifestKeyHolder.GetConstant(231384)
            Dim thirdTotal As Double = ManifestKeyHolder.GetConstant(231392)
            For Each child As TreeGridNode In Me.SecondaryTree.Nodes.Where(AddressOf TreeNodeDelegateCache.Instance.HasAnyAmountBeyondThreshold).Select(AddressOf TreeNodeDelegateCache.Instance.SelectThresholdNode).ToList()
                firstTotal += NumberConverter.Format(SessionState.Clean(child.Cells(ManifestKeyHolder.GetInt(231400)).Value))
                secondTotal += NumberConverter.Format(SessionState.Clean(child.Cells(ManifestKeyHolder.GetInt(231404)).Value))
                thirdTotal += NumberConverter.Format(SessionState.Clean(child.Cells(ManifestKeyHolder.GetInt(231408)).Value))
            Next
            totalNode.Cells(ManifestKeyHolder.GetInt(231412)).Value = firstTotal
            totalNode.Cells(ManifestKeyHolder.GetInt(231416)).Value = secondTotal
            totalNode.Cells(ManifestKeyHolder.GetInt(231420)).Value = thirdTotal
            SaveNodeValues2(totalNode)
            Exit Sub
        End If

        ' The selection branch writes two rows, or three when the column count matches.
        ' GetLabelHierarchy is called once, and the same labels list is shared by all rows.
        If cellRef IsNot Nothing Then
            Dim labels As List(Of String) = GetLabelHierarchy()
            Dim row As DataRow = dt_SaveData.NewRow()
            ' The amount comes from the text GetCellText returns for the selection, looked up with
            ' a key taken from one of the node's cells.
            row(ManifestDataHolder.GetString2(21383)) = NumberConverter.Format(GetCellText(cellRef, KeyConverter.ToKey(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(231432)))))
            ' The amount is added to the value already in the node's cell instead of replacing it.
            ' For example, 1200 in the cell plus a read value of 300 leaves 1500, so saving the
            ' same selection again adds it again.
            node.Cells(ManifestKeyHolder.GetInt(231436)).Value = NumberConverter.Format(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(231440)).Value)) + DoubleConverter.ToDouble(row(ManifestDataHolder.GetString2(21383)))
            row(ManifestDataHolder.GetString2(135666)) = MemberInvoker2.InvokeSheetMember(CType(NodeAccessor.GetCells(node), ElementNode).FullPath & NodeAccessor.GetCells(totalNode)(ManifestKeyHolder.GetInt(231452)), Nothing, ManifestDataHolder.GetString2(76585), New Object() {ManifestDataHolder.GetString2(330669), ManifestDataHolder.GetString2(12799)}, Nothing, Nothing, Nothing)
            row(ManifestDataHolder.GetString2(53881)) = AppSettings.DefaultDateFormat
            ' Each row records a different reference: BuildCellReference here, and
            ' BuildOffsetCellReference1 and BuildOffsetCellReference2 for the later rows.
            row(ManifestDataHolder.GetString2(219197)) = BuildCellReference(cellRef)
            ' The labels list is indexed by configured positions. If GetLabelHierarchy returns too
            ' few entries, this indexing throws.
            row(ManifestDataHolder.GetString2(218258)) = labels(ManifestKeyHolder.GetInt(231468))
            row(ManifestDataHolder.GetString2(28060)) = labels(ManifestKeyHolder.GetInt(231472))
            row(ManifestDataHolder.GetString2(362122)) = tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(231476)).Value
            row(ManifestDataHolder.GetString2(351251)) = _activeSheetName
            row(ManifestDataHolder.GetString2(362101)) = _periodCode
            ' Only nodes whose ElementNode has no ParentNode get a value in this column. For all
            ' other nodes it keeps the column's default.
            If CType(NodeAccessor.GetCells(node), ElementNode).ParentNode Is Nothing Then
                row(ManifestDataHolder.GetString2(362086)) = ManifestKeyHolder.GetInt(231480)
            End If
            dt_SaveData.Rows.Add(row)

            ' The row variable is reused for a new row; the previous row was already added to the
            ' table.
            row = dt_SaveData.NewRow()
            ' The second row reads the value returned by GetLeftCellText, adds it into its own
            ' cell of the node in the same way, and is tagged with DefaultNumberFormat.
            row(ManifestDataHolder.GetString2(21383)) = NumberConverter.Format(GetLeftCellText(cellRef, KeyConverter.ToKey(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(231492)))))
            node.Cells(ManifestKeyHolder.GetInt(231496)).Value = NumberConverter.Format(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(231500)).Value)) + DoubleConverter.ToDouble(row(ManifestDataHolder.GetString2(21383)))
            row(ManifestDataHolder.GetString2(135666)) = MemberInvoker2.InvokeSheetMember(CType(NodeAccessor.GetCells(node), ElementNode).FullPath & NodeAccessor.GetCells(totalNode)(ManifestKeyHolder.GetInt(231512)), Nothing, ManifestDataHolder.GetString2(76585), New Object() {ManifestDataHolder.GetString2(330669), ManifestDataHolder.GetString2(12799)}, Nothing, Nothing, Nothing)
            row(ManifestDataHolder.GetString2(53881)) = AppSettings.DefaultNumberFormat
            row(ManifestDataHolder.GetString2(219197)) = BuildOffsetCellReference1(cellRef)
            row(ManifestDataHolder.GetString2(218258)) = labels(ManifestKeyHolder.GetInt(231528))
            row(ManifestDataHolder.GetString2(28060)) = labels(ManifestKeyHolder.GetInt(231532))
            row(ManifestDataHolder.GetString2(362122)) = tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(231536)).Value
            row(ManifestDataHolder.GetString2(351251)) = _activeSheetName
            row(ManifestDataHolder.GetString2(362101)) = _periodCode
            If CType(NodeAccessor.GetCells(node), ElementNode).ParentNode Is Nothing Then
                row(ManifestDataHolder.GetString2(362086)) = ManifestKeyHolder.GetInt(231540)
            End If
            dt_SaveData.Rows.Add(row)

            ' The third row, read through GetRightCellText and tagged with DefaultCurrencyFormat,
            ' is added only when AppSettings.ColumnCount equals the configured value. Otherwise
            ' only two rows are written.
            If AppSettings.ColumnCount = ManifestKeyHolder.GetInt(231544) Then
                row = dt_SaveData.NewRow()
                row(ManifestDataHolder.GetString2(21383)) = NumberConverter.Format(GetRightCellText(cellRef, KeyConverter.ToKey(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(231556)))))
                node.Cells(ManifestKeyHolder.GetInt(231560)).Value = NumberConverter.Format(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(231564)).Value)) + DoubleConverter.ToDouble(row(ManifestDataHolder.GetString2(21383)))
                row(ManifestDataHolder.GetString2(135666)) = MemberInvoker2.InvokeSheetMember(CType(NodeAccessor.GetCells(node), ElementNode).FullPath & NodeAccessor.GetCells(totalNode)(ManifestKeyHolder.GetInt(231576)), Nothing, ManifestDataHolder.GetString2(76585), New Object() {ManifestDataHolder.GetString2(330669), ManifestDataHolder.GetString2(12799)}, Nothing, Nothing, Nothing)
                row(ManifestDataHolder.GetString2(53881)) = AppSettings.DefaultCurrencyFormat
                row(ManifestDataHolder.GetString2(219197)) = BuildOffsetCellReference2(cellRef)
                row(ManifestDataHolder.GetString2(218258)) = labels(ManifestKeyHolder.GetInt(231592))
                row(ManifestDataHolder.GetString2(28060)) = labels(ManifestKeyHolder.GetInt(231596))
                row(ManifestDataHolder.GetString2(362122)) = tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(231600)).Value
                row(ManifestDataHolder.GetString2(351251)) = _activeSheetName
                row(ManifestDataHolder.GetString2(362101)) = _periodCode
                If CType(NodeAccessor.GetCells(node), ElementNode).ParentNode Is Nothing Then
                    row(ManifestDataHolder.GetString2(362086)) = ManifestKeyHolder.GetInt(231604)
                End If
                dt_SaveData.Rows.Add(row)
            End If

            ' SaveNodeTotals and AcceptChanges run after all rows are added, so they see two or
            ' three new rows together.
            SaveNodeTotals(node, totalNode)
            TableChangesAccepter.AcceptChanges(dt_SaveData)

            Dim firstTotal As Double = ManifestKeyHolder.GetConstant(231608)
            Dim secondTotal As Double = ManifestKeyHolder.GetConstant(231616)
            Dim thirdTotal As Double = ManifestKeyHolder.GetConstant(231624)
            ' This branch sums over the nodes chosen by HasAnyMismatchedAmount /
            ' SelectMismatchedNode.
            For Each child As TreeGridNode In Me.SecondaryTree.Nodes.Where(AddressOf TreeNodeDelegateCache.Instance.HasAnyMismatchedAmount).Select(AddressOf TreeNodeDelegateCache.Instance.SelectMismatchedNode).ToList()
                firstTotal += NumberConverter.Format(SessionState.Clean(child.Cells(ManifestKeyHolder.GetInt(231632)).Value))
                secondTotal += NumberConverter.Format(SessionState.Clean(child.Cells(ManifestKeyHolder.GetInt(231636)).Value))
                thirdTotal += NumberConverter.Format(SessionState.Clean(child.Cells(ManifestKeyHolder.GetInt(231640)).Value))
            Next
            totalNode.Cells(ManifestKeyHolder.GetInt(231644)).Value = firstTotal
            totalNode.Cells(ManifestKeyHolder.GetInt(231648)).Value = secondTotal
            totalNode.Cells(ManifestKeyHolder.GetInt(231652)).Value = thirdTotal
            SaveNodeValues2(totalNode)
        End If
    End Sub

    ''' <summary>
    ''' Handles a node activation as a small state machine. If _pendingDescription is set, this
    ''' activation completes a link and resets the state. If only _selectedCode is set, it stores
    ''' the first end of the link and waits for the next activation. With neither set, the node's
    ''' style colour decides what happens.
    ''' </summary>
    Private Sub HandleNodeActivation()
        If _pendingDescription <> "" Then
            ' The FullPath is assigned just before SaveToServer and cleared right after it,
            ' together with the other state fields, so the next activation starts from the default
            ' path.
            _linkedCellReference = CType(NodeAccessor.GetCells(Me.SecondaryTree.CurrentNode), ElementNode).FullPath
            SaveToServer()

            Me.StatusLabel.Text = ""
            _selectedCode = ""
            _linkedCellReference = ""
            _pendingDescription = ""

        ElseIf _selectedCode <> "" Then
            ' Storing the path here means the next activation takes the first branch and completes
            ' the link. The status label prompts the user for that next step.
            _pendingDescription = CType(NodeAccessor.GetCells(Me.SecondaryTree.CurrentNode), ElementNode).FullPath

            Me.StatusLabel.Text = ManifestDataHolder.GetString2(361337)
        Else

            ' Nodes whose default cell style back colour equals the blank colour only ever expand,
            ' never collapse, and no entry is saved for them.
            If ObjectEqualityChecker.AreEqual(StyleBackColorReader.GetValue(DefaultCellStyleReader.GetDefaultCellStyle(Me.SecondaryTree.CurrentNode)), BlankColorProvider.GetValue()) Then
                If Me.SecondaryTree.CurrentNode.HasChildren = True Then

                    If Me.SecondaryTree.CurrentNode.Expanded = False Then

                        Dim expanded As Boolean = Me.SecondaryTree.CurrentNode.Expand()

                    End If

                End If

                Exit Sub

            ElseIf DefaultColorMatcher.AreEqual(StyleColorReader.GetColor(DefaultCellStyleReader.GetDefaultCellStyle(Me.SecondaryTree.CurrentNode)), NodeStyleColorProvider.CreateDefault()) Then

                ' Nodes whose style colour matches the default colour are handled by
                ' GetSelectionStatus. Status 0 saves an entry directly from the current
                ' spreadsheet selection and the taxonomy node, then calls SaveTaxonomyData.
                Select Case GetSelectionStatus()
                    Case 0
                        SaveNodeEntry(Me.SecondaryTree.CurrentNode, SpreadsheetStateReader.GetSelection(Spreadsheet), tgv_Taxonomy.CurrentNode, "", "", "")
                        SaveTaxonomyData()

                        Exit Sub

                    ' If the user confirms, the taxonomy rows are rebuilt from the selection and
                    ' the context menu opens. Any other answer leaves the Select and reaches the
                    ' Exit Sub below without saving.
                    Case ManifestKeyHolder.GetInt(231664)
                        If MessageBox.Show(ManifestDataHolder.GetString2(361577), ManifestDataHolder.GetString2(379441), CType(ManifestKeyHolder.GetInt(231668), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(231672), MessageBoxIcon)) = ManifestKeyHolder.GetInt(231676) Then
                            RebuildTaxonomyRows(SpreadsheetStateReader.GetSelection(Spreadsheet))
                            ' _contextMenuX and _columnIndex hold e.X and e.Y from
                            ' RecordMouseOrigin, so the menu opens at the last recorded pointer
                            ' position in SecondaryTree coordinates.
                            ContextMenuStrip2.Show(Me.SecondaryTree, _contextMenuX, _columnIndex)
                            Exit Sub
                        End If

                    ' This status opens the context menu straight away, with no confirmation.
                    Case ManifestKeyHolder.GetInt(231680)
                        ContextMenuStrip2.Show(Me.SecondaryTree, _contextMenuX, _columnIndex)
                        Exit Sub

                    ' After confirmation the steps run in this order: rebuild the rows from the
                    ' selection, save the entry, save the taxonomy data, sync the node's rows, and
                    ' finally open conditional tags using the text of one of the node's cells.
                    Case ManifestKeyHolder.GetInt(231684)
                        If MessageBox.Show(ManifestDataHolder.GetString2(361577), ManifestDataHolder.GetString2(379441), CType(ManifestKeyHolder.GetInt(231688), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(231692), MessageBoxIcon)) = ManifestKeyHolder.GetInt(231696) Then
                            RebuildTaxonomyRows(SpreadsheetStateReader.GetSelection(Spreadsheet))
                            SaveNodeEntry(Me.SecondaryTree.CurrentNode, SpreadsheetStateReader.GetSelection(Spreadsheet), tgv_Taxonomy.CurrentNode, "", "", "")
                            SaveTaxonomyData()
                            SyncNodeRows(Me.SecondaryTree.CurrentNode)
                            OpenConditionalTags(StringConverter.ToText(NodeAccessor.GetCells(Me.SecondaryTree.CurrentNode)(ManifestKeyHolder.GetInt(231708))))
                            Exit Sub
                        End If

                End Select

                Exit Sub

            Else

                ' Nodes of any other colour toggle between expanded and collapsed. Leaf nodes are
                ' ignored.
                If Me.SecondaryTree.CurrentNode.HasChildren = True Then

                    If Me.SecondaryTree.CurrentNode.Expanded = False Then

                        Dim expanded As Boolean = Me.SecondaryTree.CurrentNode.Expand()

                    Else
                        Dim collapsed As Boolean = Me.SecondaryTree.CurrentNode.Collapse()

                    End If

                End If

            End If


        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if it is subscribed with AddHandler. All the logic
    ''' lives in HandleNodeActivation.
    ''' </summary>
    Private Sub OnCellActivated(sender As Object, e As DataGridViewCellEventArgs)
        HandleNodeActivation()
    End Sub

    ''' <summary>
    ''' Stores the pointer position (e.Y goes into _columnIndex) for the ContextMenuStrip2.Show
    ''' calls in HandleNodeActivation. Like OnCellActivated, it runs only if subscribed.
    ''' </summary>
    Private Sub RecordMouseOrigin(sender As Object, e As MouseEventArgs)
        _contextMenuX = e.X
        _columnIndex = e.Y
    End Sub

    ''' <summary>
    ''' Records the press point only for the configured button. DragPanelOnMove measures its offsets
    ''' from this point.
    ''' </summary>
    Private Sub RecordDragStart(sender As Object, e As MouseEventArgs) Handles Panel1.MouseDown
        If e.Button = ManifestKeyHolder.GetInt(231712) Then
            _lastMouseLocation = e.Location
        End If
    End Sub

    Private Sub DragPanelOnMove(sender As Object, e As MouseEventArgs) Handles Panel1.MouseMove
        ' Moves the panel only while the same configured button is held.
        If e.Button = ManifestKeyHolder.GetInt(231716) Then

            ' Mouse coordinates are relative to Panel1, which moves with the pointer, so the
            ' pressed point stays under the cursor. For example, pressing at (10,5) and moving to
            ' (25,9) shifts the panel 15 right and 4 down.
            Me.Panel1.Left += (e.X - _lastMouseLocation.X)
            Me.Panel1.Top += (e.Y - _lastMouseLocation.Y)

        End If
    End Sub

End Class
