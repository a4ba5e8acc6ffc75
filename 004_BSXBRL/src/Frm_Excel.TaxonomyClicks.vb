' Handles user interaction with the taxonomy tree grid and the secondary tree grid on the Excel
' form. It commits edited amounts, sets the enabled state of the right-click menu items, shows
' balloon hints for clicked cells and dispatches keyboard shortcuts. Most decisions read cells of
' the current TreeGridNode and filter tables of AppHelpers.AppSettings.ExportData, with column
' indexes, thresholds and flags from AppHelpers.EnumLookup and table, column and filter text from
' AppHelpers.ManifestDataHolder. The context-menu handler calls ClassifyNode to choose the
' navigation items, and cell hints go through PopupBalloon, which reuses the single _hintToolTip.
Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when editing of a SecondaryTree cell ends. Each of the three branches pairs one
    ''' looked-up column index with one of _currentNodeName, _currentNodeCode and _currentNodeKey. A
    ''' branch acts only when StringComparer.CompareString's result for the cell text against that
    ''' field differs from a looked-up value. Because of ElseIf, at most one branch runs per edit.
    ''' VB's And does not short-circuit, so the cell is read and cleaned even when the column index
    ''' does not match.
    ''' </summary>
    Private Sub ApplyCellAmount(sender As Object, e As DataGridViewCellEventArgs) Handles SecondaryTree.CellEndEdit
        ' The cell value passes through SessionState.Clean, TextConverter.Normalize and
        ' StringConverter2.AsString before the comparison, so the comparison sees the same
        ' normalized text that the amount parse below starts from.
        If AppHelpers.CellEventHelper.GetColumnIndex(e) = AppHelpers.EnumLookup.GetInt(216132) And AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.GridCellLocator.GetItem(SecondaryTree, AppHelpers.CellEventHelper.GetColumnIndex(e), AppHelpers.EventRowIndexReader.GetRowIndex(e)))))), _currentNodeName, AppHelpers.EnumLookup.GetInt(216136) <> 0) <> AppHelpers.EnumLookup.GetInt(216140) Then
            ' The normalized text is formatted by NumberConverter.Format and
            ' DoubleFormatter.ToText, then read back as a Double by ParseRoundedValue with an
            ' empty second argument. The result is turned into text again for ExportNodeRows, so
            ' the exported value is the parsed form rather than the raw typed text.
            Dim amount As Double = ParseRoundedValue(AppHelpers.DoubleFormatter.ToText(AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.GridCellLocator.GetItem(SecondaryTree, AppHelpers.CellEventHelper.GetColumnIndex(e), AppHelpers.EventRowIndexReader.GetRowIndex(e)))))))), "")
            ' The amount goes in the fourth argument, with the fifth and sixth left empty. The
            ' other branches use the fifth and sixth positions, so each edited column feeds a
            ' different parameter of ExportNodeRows. Both current nodes are passed as they are,
            ' with Nothing as the third argument.
            ExportNodeRows(SecondaryTree.CurrentNode, tgv_Taxonomy.CurrentNode, Nothing, AppHelpers.DoubleFormatter.ToText(amount), "", "")
            ' SaveTaxonomyData is called only after ExportNodeRows has returned, once per handled
            ' edit; an edit that matches no branch saves nothing.
            SaveTaxonomyData()
        ElseIf AppHelpers.CellEventHelper.GetColumnIndex(e) = AppHelpers.EnumLookup.GetInt(216144) And AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.GridCellLocator.GetItem(SecondaryTree, AppHelpers.CellEventHelper.GetColumnIndex(e), AppHelpers.EventRowIndexReader.GetRowIndex(e)))))), _currentNodeCode, AppHelpers.EnumLookup.GetInt(216148) <> 0) <> AppHelpers.EnumLookup.GetInt(216152) Then
            ' Same conversion chain as the first branch; the cell is read again here rather than
            ' reusing a value from the condition.
            Dim amount As Double = ParseRoundedValue(AppHelpers.DoubleFormatter.ToText(AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.GridCellLocator.GetItem(SecondaryTree, AppHelpers.CellEventHelper.GetColumnIndex(e), AppHelpers.EventRowIndexReader.GetRowIndex(e)))))))), "")
            ' Here the amount fills the fifth argument, and the fourth and sixth stay empty.
            ExportNodeRows(SecondaryTree.CurrentNode, tgv_Taxonomy.CurrentNode, Nothing, "", AppHelpers.DoubleFormatter.ToText(amount), "")
            SaveTaxonomyData()
        ElseIf AppHelpers.CellEventHelper.GetColumnIndex(e) = AppHelpers.EnumLookup.GetInt(216156) And AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.GridCellLocator.GetItem(SecondaryTree, AppHelpers.CellEventHelper.GetColumnIndex(e), AppHelpers.EventRowIndexReader.GetRowIndex(e)))))), _currentNodeKey, AppHelpers.EnumLookup.GetInt(216160) <> 0) <> AppHelpers.EnumLookup.GetInt(216164) Then
            ' Same conversion chain again, for the third paired column.
            Dim amount As Double = ParseRoundedValue(AppHelpers.DoubleFormatter.ToText(AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.GridCellLocator.GetItem(SecondaryTree, AppHelpers.CellEventHelper.GetColumnIndex(e), AppHelpers.EventRowIndexReader.GetRowIndex(e)))))))), "")
            ' The amount fills the sixth argument, with the fourth and fifth empty.
            ExportNodeRows(SecondaryTree.CurrentNode, tgv_Taxonomy.CurrentNode, Nothing, "", "", AppHelpers.DoubleFormatter.ToText(amount))
            SaveTaxonomyData()
        End If
    End Sub

    ''' <summary>
    ''' Responds to clicks on tgv_Taxonomy cells. For one looked-up mouse button it recomputes the
    ''' context-menu item states from the current node and then shows ContextMenuStrip1. For a
    ''' second looked-up button it decides between switching RefreshTimer and resetting _maxLevel.
    ''' Item states are reassigned on each qualifying click, so an item keeps its state from an
    ''' earlier click only where no branch below sets it.
    ''' </summary>
    Private Sub ShowContextMenu(sender As Object, e As DataGridViewCellMouseEventArgs) Handles tgv_Taxonomy.CellMouseClick
        ' The null test is written as If(...,1,0) compared with a looked-up value and joined by
        ' And, which does not short-circuit. Both sides are evaluated on each click, and the
        ' looked-up value decides whether a missing or a present node passes.
        If CInt(AppHelpers.MouseButtonReader.GetButton(e)) = AppHelpers.EnumLookup.GetInt(216168) And If(tgv_Taxonomy.CurrentNode Is Nothing, 1, 0) = AppHelpers.EnumLookup.GetInt(216172) Then
            ' currentCode comes from a looked-up cell of the current node and is compared with a
            ' cell of one looked-up entry of tgv_Taxonomy.Nodes. When AreEqual returns False, no
            ' item is updated and the menu is not shown.
            Dim currentCode As Object = AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(216184))
            If AppHelpers.RangeEquality.AreEqual(currentCode, AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.Nodes(AppHelpers.EnumLookup.GetInt(216188)))(AppHelpers.EnumLookup.GetInt(216200)), AppHelpers.EnumLookup.GetInt(216204) <> 0) Then
                ' PriorPreviousYearToolStripMenuItem depends only on whether
                ' AppSettings.ColumnCount equals a looked-up count, not on the clicked node.
                If AppHelpers.AppSettings.ColumnCount <> AppHelpers.EnumLookup.GetInt(216208) Then
                    AppHelpers.MenuItemStateSetter.SetState(PriorPreviousYearToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216212) <> 0)
                Else
                    AppHelpers.MenuItemStateSetter.SetState(PriorPreviousYearToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216216) <> 0)
                End If
                ' ChangeSign compares the node's default cell style colour, as read by
                ' StyleColorReader.Transform, with the colour from
                ' NodeStyleColorProvider.CreateDefault. A node whose style has been recoloured
                ' takes the other branch.
                If AppHelpers.DefaultColorMatcher.Matches(AppHelpers.StyleColorReader.Transform(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(tgv_Taxonomy.CurrentNode)), AppHelpers.NodeStyleColorProvider.CreateDefault()) Then
                    AppHelpers.MenuItemStateSetter.SetState(ChangeSignToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216220) <> 0)
                Else
                    AppHelpers.MenuItemStateSetter.SetState(ChangeSignToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216224) <> 0)
                End If
                ' The note-number items are set for three cases: no dependent rows, dependent and
                ' linked rows, or dependent rows without links. These states are provisional,
                ' because the ReportKind block further down sets both items again in each of its
                ' branches.
                If HasDependentRows(tgv_Taxonomy.CurrentNode) Then
                    If HasLinkedRows(tgv_Taxonomy.CurrentNode) Then
                        AppHelpers.MenuItemStateSetter.SetState(RemoveNoteNoToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216228) <> 0)
                        AppHelpers.MenuItemStateSetter.SetState(AddNoteNoToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216232) <> 0)
                    Else
                        AppHelpers.MenuItemStateSetter.SetState(RemoveNoteNoToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216236) <> 0)
                        AppHelpers.MenuItemStateSetter.SetState(AddNoteNoToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216240) <> 0)
                    End If
                Else
                    AppHelpers.MenuItemStateSetter.SetState(RemoveNoteNoToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216244) <> 0)
                    AppHelpers.MenuItemStateSetter.SetState(AddNoteNoToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216248) <> 0)
                End If
                ' The footnote add and edit items and the two year items handled by
                ' BackupMenuSetter get fixed looked-up states on each click, independent of the
                ' node.
                AppHelpers.MenuItemStateSetter.SetState(AddFootNoteToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216252) <> 0)
                AppHelpers.MenuItemStateSetter.SetState(EditFootNoteToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216256) <> 0)
                AppHelpers.BackupMenuSetter.Apply(CurrentYearToolStripMenuItem1, AppHelpers.EnumLookup.GetInt(216260) <> 0)
                AppHelpers.BackupMenuSetter.Apply(PreviousYearToolStripMenuItem1, AppHelpers.EnumLookup.GetInt(216264) <> 0)
                ' RemoveFootNote is decided by counting rows in an ExportData table, named by a
                ' manifest string, whose key column matches a cell of the current node.
                ' FilterBuilder3 assembles the filter from a column name, the node value and a
                ' trailing manifest string.
                Dim dt As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(364744))
                If AppHelpers.RowSelector2.Select(dt, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(129004), AppHelpers.SessionState.ToStr(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(216276))), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(216280) Then
                    AppHelpers.MenuItemStateSetter.SetState(RemoveFootNoteToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216284) <> 0)
                Else
                    AppHelpers.MenuItemStateSetter.SetState(RemoveFootNoteToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216288) <> 0)
                End If
                ' ClassifyNode's result picks the GoToNote and GoToParent states. A result that
                ' matches none of the three tests below leaves both items as the previous click
                ' left them.
                Dim nNoteOpt As Integer = ClassifyNode(tgv_Taxonomy.CurrentNode)
                ' The zero result is tested as a literal; the other codes come from lookups.
                If nNoteOpt = 0 Then
                    AppHelpers.MenuItemStateSetter.SetState(GoToNoteToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216292) <> 0)
                    AppHelpers.MenuItemStateSetter.SetState(GoToParentToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216296) <> 0)
                ElseIf nNoteOpt = AppHelpers.EnumLookup.GetInt(216300) Then
                    AppHelpers.MenuItemStateSetter.SetState(GoToNoteToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216304) <> 0)
                    AppHelpers.MenuItemStateSetter.SetState(GoToParentToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216308) <> 0)
                ElseIf nNoteOpt = AppHelpers.EnumLookup.GetInt(216312) Or nNoteOpt = AppHelpers.EnumLookup.GetInt(216316) Then
                    AppHelpers.MenuItemStateSetter.SetState(GoToNoteToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216320) <> 0)
                    AppHelpers.MenuItemStateSetter.SetState(GoToParentToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216324) <> 0)
                End If

                ' ViewDetails follows the same count-and-threshold pattern as the footnote check,
                ' against a second table and key column.
                Dim dt1 As DataTable = AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12130))
                If AppHelpers.RowSelector2.Select(dt1, AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(12716), AppHelpers.SessionState.ToStr(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(216336))), AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(216340) Then
                    AppHelpers.MenuItemStateSetter.SetState(ViewDetailsToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216344) <> 0)
                Else
                    AppHelpers.MenuItemStateSetter.SetState(ViewDetailsToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216348) <> 0)
                End If
                ' GoToTable and GoToNotes first get a looked-up default and may then be
                ' overridden. A match in either checked cell overrides GoToTable. GoToNotes is
                ' examined only when neither cell matches, so a node that passes the table test
                ' keeps GoToNotes at its default.
                AppHelpers.MenuItemStateSetter.SetState(GoToTableToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216352) <> 0)
                AppHelpers.MenuItemStateSetter.SetState(GoToNotesToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216356) <> 0)

                ' Each test converts a node cell with KeyConverter.ToKey and checks it with
                ' StringMatcher.Contains for a manifest substring; Or evaluates both tests even
                ' when the first already matches.
                If AppHelpers.StringMatcher.Contains(AppHelpers.KeyConverter.ToKey(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(216368))), AppHelpers.ManifestDataHolder.GetString2(75870)) Or AppHelpers.StringMatcher.Contains(AppHelpers.KeyConverter.ToKey(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(216380))), AppHelpers.ManifestDataHolder.GetString2(218134)) Then
                    AppHelpers.MenuItemStateSetter.SetState(GoToTableToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216384) <> 0)
                Else
                    If AppHelpers.StringMatcher.Contains(AppHelpers.KeyConverter.ToKey(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(216396))), AppHelpers.ManifestDataHolder.GetString2(218000)) Then
                        AppHelpers.MenuItemStateSetter.SetState(GoToNotesToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216400) <> 0)
                    End If
                End If
                ' AppSettings.ReportKind is compared with two manifest strings. If either
                ' comparison gives the looked-up result, both note-number items get one pair of
                ' states, otherwise the other pair. This replaces what the dependent-row block set
                ' earlier.
                If AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ReportKind, AppHelpers.ManifestDataHolder.GetString2(21567), AppHelpers.EnumLookup.GetInt(216404) <> 0) = AppHelpers.EnumLookup.GetInt(216408) Or AppHelpers.StringComparer.CompareString(AppHelpers.AppSettings.ReportKind, AppHelpers.ManifestDataHolder.GetString2(21578), AppHelpers.EnumLookup.GetInt(216412) <> 0) = AppHelpers.EnumLookup.GetInt(216416) Then
                    AppHelpers.MenuItemStateSetter.SetState(AddNoteNoToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216420) <> 0)
                    AppHelpers.MenuItemStateSetter.SetState(RemoveNoteNoToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216424) <> 0)
                Else
                    AppHelpers.MenuItemStateSetter.SetState(AddNoteNoToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216428) <> 0)
                    AppHelpers.MenuItemStateSetter.SetState(RemoveNoteNoToolStripMenuItem, AppHelpers.EnumLookup.GetInt(216432) <> 0)
                End If
                ' The menu opens on tgv_Taxonomy at _contextMenuX and _columnIndex, fields this
                ' handler does not assign. It is shown only after all the item states above have
                ' been assigned.
                AppHelpers.ContextMenuShower.Show(ContextMenuStrip1, tgv_Taxonomy, _contextMenuX, _columnIndex)
            End If
        ElseIf CInt(AppHelpers.MouseButtonReader.GetButton(e)) = AppHelpers.EnumLookup.GetInt(216436) AndAlso tgv_Taxonomy.CurrentNode IsNot Nothing Then
            ' For the second button, isEditableCell needs both the clicked column to match a
            ' looked-up index and the node's ImageIndex to match a looked-up value. It is held as
            ' Object, so the And result is boxed and later unpacked by the helper chain.
            Dim isEditableCell As Object = (AppHelpers.EventColumnIndexReader.GetColumnIndex(e) = AppHelpers.EnumLookup.GetInt(216440) And tgv_Taxonomy.CurrentNode.ImageIndex = AppHelpers.EnumLookup.GetInt(216444))
            ' isSameLevel records whether _maxLevel equals a looked-up level, taken before any
            ' change to _maxLevel below.
            Dim isSameLevel As Object = (_maxLevel = AppHelpers.EnumLookup.GetInt(216448))
            ' isEditableCell is joined by BoolPairOperator with the merge of isSameLevel and a
            ' ValueEqualityChecker comparison of a node cell against _maxLevel. BoolConverter2
            ' turns the final Object into a Boolean.
            If AppHelpers.BoolConverter2.ToBool(AppHelpers.BoolPairOperator.Combine(isEditableCell, AppHelpers.BoolConverter.Merge(isSameLevel, AppHelpers.ValueEqualityChecker.Compare(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(216460)), _maxLevel, AppHelpers.EnumLookup.GetInt(216464) <> 0)))) Then
                ' When the flag holds, RefreshTimer is switched to a looked-up state and _maxLevel
                ' stays as it is. Otherwise _maxLevel is reset, so the next click compares against
                ' the looked-up level.
                AppHelpers.TimerEnabler.SetState(RefreshTimer, AppHelpers.EnumLookup.GetInt(216468) <> 0)
            Else
                _maxLevel = AppHelpers.EnumLookup.GetInt(216472)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a balloon hint or sets the cursor depending on which tgv_Taxonomy column was clicked.
    ''' Four columns each look up rows in an ExportData table and display a text field of one of
    ''' them; a fifth column only switches the cursor by the node's ImageIndex. Any exception raised
    ''' inside, including from the row lookups, is caught and dropped. A failed lookup therefore
    ''' shows nothing and leaves the cursor unchanged.
    ''' </summary>
    Private Sub TaxonomyCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles tgv_Taxonomy.CellClick
        Try
            ' rows is shared by the four lookup branches, and each branch assigns it before
            ' reading it, so no result carries over between clicks.
            Dim rows As DataRow()
            ' Each branch tests the column index and a row-index bound, written as If(...,1,0)
            ' against a looked-up value and joined with And, which evaluates both sides.
            If AppHelpers.CellEventHelper.GetColumnIndex(e) = AppHelpers.EnumLookup.GetInt(216476) And If(AppHelpers.EventRowIndexReader.GetRowIndex(e) < AppHelpers.EnumLookup.GetInt(216480), 1, 0) = AppHelpers.EnumLookup.GetInt(216484) Then
                Dim node As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.GetNodeForRow(AppHelpers.EventRowIndexReader.GetRowIndex(e))
                ' The first three branches query the same table and key column with
                ' FilterBuilder2, which adds a second column compared against a setting. That
                ' setting is AppSettings.Original here, AppSettings.Current in the second branch
                ' and AppSettings.ElapsedSeconds in the third, so one node can yield different
                ' rows per column.
                rows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(364744)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(129004), AppHelpers.SessionState.ToStr(AppHelpers.NodeAccessor.GetCells(node)(AppHelpers.EnumLookup.GetInt(216496))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Original))
                ' A hint appears only when more rows than a looked-up threshold are found and the
                ' text field of a looked-up row is non-empty after SessionState.Clean;
                ' CompareString against "" returning non-zero is the non-empty test.
                If rows.Length > AppHelpers.EnumLookup.GetInt(216500) Then
                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(rows(AppHelpers.EnumLookup.GetInt(216504)), AppHelpers.ManifestDataHolder.GetString2(42294)))), "", AppHelpers.EnumLookup.GetInt(216508) <> 0) <> 0 Then
                        ' The same field is read again for the message. The hint is anchored to
                        ' the form itself, with icon, title and offsets taken from lookups rather
                        ' than the PopupBalloon defaults.
                        PopupBalloon(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(rows(AppHelpers.EnumLookup.GetInt(216512)), AppHelpers.ManifestDataHolder.GetString2(42294)))), Me, CType(AppHelpers.EnumLookup.GetInt(216516), ToolTipIcon), AppHelpers.ManifestDataHolder.GetString2(364763), AppHelpers.EnumLookup.GetInt(216520), AppHelpers.EnumLookup.GetInt(216524))
                    End If
                End If
            ElseIf AppHelpers.CellEventHelper.GetColumnIndex(e) = AppHelpers.EnumLookup.GetInt(216528) And If(AppHelpers.EventRowIndexReader.GetRowIndex(e) < AppHelpers.EnumLookup.GetInt(216532), 1, 0) = AppHelpers.EnumLookup.GetInt(216536) Then
                Dim node As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.GetNodeForRow(AppHelpers.EventRowIndexReader.GetRowIndex(e))
                ' Same query as the first branch, except the second filter value is
                ' AppSettings.Current.
                rows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(364744)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(129004), AppHelpers.SessionState.ToStr(AppHelpers.NodeAccessor.GetCells(node)(AppHelpers.EnumLookup.GetInt(216548))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.Current))
                If rows.Length > AppHelpers.EnumLookup.GetInt(216552) Then
                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(rows(AppHelpers.EnumLookup.GetInt(216556)), AppHelpers.ManifestDataHolder.GetString2(42294)))), "", AppHelpers.EnumLookup.GetInt(216560) <> 0) <> 0 Then
                        PopupBalloon(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(rows(AppHelpers.EnumLookup.GetInt(216564)), AppHelpers.ManifestDataHolder.GetString2(42294)))), Me, CType(AppHelpers.EnumLookup.GetInt(216568), ToolTipIcon), AppHelpers.ManifestDataHolder.GetString2(364763), AppHelpers.EnumLookup.GetInt(216572), AppHelpers.EnumLookup.GetInt(216576))
                    End If
                End If
            ElseIf AppHelpers.CellEventHelper.GetColumnIndex(e) = AppHelpers.EnumLookup.GetInt(216580) And If(AppHelpers.EventRowIndexReader.GetRowIndex(e) < AppHelpers.EnumLookup.GetInt(216584), 1, 0) = AppHelpers.EnumLookup.GetInt(216588) Then
                Dim node As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.GetNodeForRow(AppHelpers.EventRowIndexReader.GetRowIndex(e))
                ' Same query again, with AppSettings.ElapsedSeconds as the second filter value.
                rows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(364744)), AppHelpers.FilterBuilder2.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(129004), AppHelpers.SessionState.ToStr(AppHelpers.NodeAccessor.GetCells(node)(AppHelpers.EnumLookup.GetInt(216600))), AppHelpers.ManifestDataHolder.GetString2(21329), AppHelpers.AppSettings.ElapsedSeconds))
                If rows.Length > AppHelpers.EnumLookup.GetInt(216604) Then
                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(rows(AppHelpers.EnumLookup.GetInt(216608)), AppHelpers.ManifestDataHolder.GetString2(42294)))), "", AppHelpers.EnumLookup.GetInt(216612) <> 0) <> 0 Then
                        PopupBalloon(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(rows(AppHelpers.EnumLookup.GetInt(216616)), AppHelpers.ManifestDataHolder.GetString2(42294)))), Me, CType(AppHelpers.EnumLookup.GetInt(216620), ToolTipIcon), AppHelpers.ManifestDataHolder.GetString2(364763), AppHelpers.EnumLookup.GetInt(216624), AppHelpers.EnumLookup.GetInt(216628))
                    End If
                End If
            ElseIf AppHelpers.CellEventHelper.GetColumnIndex(e) = AppHelpers.EnumLookup.GetInt(216632) And If(AppHelpers.EventRowIndexReader.GetRowIndex(e) < AppHelpers.EnumLookup.GetInt(216636), 1, 0) = AppHelpers.EnumLookup.GetInt(216640) Then
                Dim node As AdvancedDataGridView.TreeGridNode = tgv_Taxonomy.GetNodeForRow(AppHelpers.EventRowIndexReader.GetRowIndex(e))
                ' The fourth column queries a different table with FilterBuilder3 and another key
                ' column. It reads a different text field and uses its own manifest title for the
                ' balloon.
                rows = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(364782)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(364801), AppHelpers.SessionState.ToStr(AppHelpers.NodeAccessor.GetCells(node)(AppHelpers.EnumLookup.GetInt(216652))), AppHelpers.ManifestDataHolder.GetString2(12688)))
                If rows.Length > AppHelpers.EnumLookup.GetInt(216656) Then
                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(rows(AppHelpers.EnumLookup.GetInt(216660)), AppHelpers.ManifestDataHolder.GetString2(21130)))), "", AppHelpers.EnumLookup.GetInt(216664) <> 0) <> 0 Then
                        PopupBalloon(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RowFieldReader.GetColumnValue(rows(AppHelpers.EnumLookup.GetInt(216668)), AppHelpers.ManifestDataHolder.GetString2(21130)))), Me, CType(AppHelpers.EnumLookup.GetInt(216672), ToolTipIcon), AppHelpers.ManifestDataHolder.GetString2(364848), AppHelpers.EnumLookup.GetInt(216676), AppHelpers.EnumLookup.GetInt(216680))
                    End If
                End If
            ElseIf AppHelpers.CellEventHelper.GetColumnIndex(e) = AppHelpers.EnumLookup.GetInt(216684) And If(AppHelpers.EventRowIndexReader.GetRowIndex(e) < AppHelpers.EnumLookup.GetInt(216688), 1, 0) = AppHelpers.EnumLookup.GetInt(216692) Then
                ' The fifth column sets the tree cursor only when the clicked node's ImageIndex
                ' matches a looked-up value; other nodes get DefaultProvider's default cursor.
                If tgv_Taxonomy.GetNodeForRow(AppHelpers.EventRowIndexReader.GetRowIndex(e)).ImageIndex = AppHelpers.EnumLookup.GetInt(216696) Then
                    AppHelpers.ControlCursorSetter.Apply(tgv_Taxonomy, AppHelpers.TreeCursorProvider.GetValue())
                Else
                    AppHelpers.ControlCursorSetter.Apply(tgv_Taxonomy, AppHelpers.DefaultProvider.GetDefault())
                End If
            Else
                ' Clicks on columns that match no branch also reset the cursor to the default; the
                ' four hint branches leave the cursor untouched.
                AppHelpers.ControlCursorSetter.Apply(tgv_Taxonomy, AppHelpers.DefaultProvider.GetDefault())
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Shows _Message as a balloon tooltip near _Control using the shared _hintToolTip. Each call
    ''' rewrites the title, icon and display options on that one ToolTip, so settings from an
    ''' earlier hint do not survive. The Show point adds the offsets to _Control's own Location.
    ''' With the defaults and a control at (100, 50), the point is (120, 43), and the tip closes
    ''' after 2500 ms.
    ''' </summary>
    Public Sub PopupBalloon(_Message As String, _Control As Control, Optional _TipIcon As ToolTipIcon = ToolTipIcon.Info, Optional _TipTitle As String = "Input Validation Error..!!", Optional addXaXIS As Integer = 20, Optional addyaXIS As Integer = 7)
        _hintToolTip.IsBalloon = True
        _hintToolTip.ToolTipTitle = _TipTitle
        _hintToolTip.ToolTipIcon = _TipIcon
        ' With ShowAlways False, WinForms displays the tip only while the owning form is active.
        _hintToolTip.ShowAlways = False
        _hintToolTip.UseFading = True
        _hintToolTip.Show(_Message, _Control, New Point(_Control.Location.X + addXaXIS, _Control.Location.Y - addyaXIS), 2500)
    End Sub

    Private Sub HandlePlaceholderEvent(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Key handler that dispatches on the key code, cast to Integer and compared with looked-up
    ''' codes, with some branches also requiring Ctrl or Shift. The first matching ElseIf wins, so a
    ''' plain-key branch placed above a modifier branch with the same code takes precedence over it.
    ''' </summary>
    Private Sub ApplyExpansionState(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        ' In VB, And binds tighter than Or, so this reads as (Ctrl and the first code) or the
        ' second code; the second code triggers the branch without Ctrl. Spreadsheet is refreshed
        ' before ProcessSelectedColumns runs.
        If AppHelpers.ControlKeyChecker.IsControlKey(e) And CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)) = AppHelpers.EnumLookup.GetInt(216716) Or CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)) = AppHelpers.EnumLookup.GetInt(216720) Then
            AppHelpers.ControlRefresher2.Refresh(Spreadsheet)
            ProcessSelectedColumns()
        ElseIf CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)) = AppHelpers.EnumLookup.GetInt(216724) Then
            ' OnTaxonomyRefresh is called directly with Nothing for sender and event args.
            OnTaxonomyRefresh(Nothing, Nothing)
        ElseIf CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)) = AppHelpers.EnumLookup.GetInt(216728) Then
            ' The three fields are set to empty strings rather than Nothing, and the status label
            ' is blanked in the same step.
            _selectedCode = ""
            _linkedCellReference = ""
            _pendingDescription = ""
            AppHelpers.LabelTextSetter.SetText(StatusLabel, "")
        ElseIf CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)) = AppHelpers.EnumLookup.GetInt(216732) Then
            ExpandNodeDetails(tgv_Taxonomy.CurrentNode)
        ElseIf AppHelpers.ControlKeyChecker.IsControlKey(e) And AppHelpers.ShiftKeyChecker.IsShiftKey(e) And CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)) = AppHelpers.EnumLookup.GetInt(216736) Then
            ' A new Frm_CustomCalNew is created on each press and stored in
            ' FormRegistry.CustomCalcForm, replacing any earlier instance held there. SendOption
            ' passes ExportData and the current node before DialogRunner.Run is called.
            AppHelpers.FormRegistry.CustomCalcForm = New Frm_CustomCalNew()
            AppHelpers.FormRegistry.CustomCalcForm.SendOption(AppHelpers.AppSettings.ExportData, tgv_Taxonomy.CurrentNode)
            AppHelpers.DialogRunner.Run(AppHelpers.FormRegistry.CustomCalcForm)
        ElseIf AppHelpers.ControlKeyChecker.IsControlKey(e) And CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)) = AppHelpers.EnumLookup.GetInt(216740) Then
            ' ConfirmAndReset is invoked with Nothing arguments, like the other handlers reused
            ' from this key handler.
            ConfirmAndReset(Nothing, Nothing)
        ElseIf CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)) = AppHelpers.EnumLookup.GetInt(216744) Then
            UpdateContextMenuState()
        ElseIf CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)) = AppHelpers.EnumLookup.GetInt(216748) Then
            ' With a current node, this branch assigns read-only flags to several looked-up cells
            ' of that node and may move the current cell there and start editing.
            If Not IsNothing(tgv_Taxonomy.CurrentNode) Then
                AppHelpers.NodeCellReadOnlySetter.SetFlag(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(216752)), AppHelpers.EnumLookup.GetInt(216756) <> 0)
                ' One cell's flag depends on HasDependentRows, the same test the context menu uses
                ' for the note-number items.
                If HasDependentRows(tgv_Taxonomy.CurrentNode) Then
                    AppHelpers.NodeCellReadOnlySetter.SetFlag(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(216760)), AppHelpers.EnumLookup.GetInt(216764) <> 0)
                Else
                    AppHelpers.NodeCellReadOnlySetter.SetFlag(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(216768)), AppHelpers.EnumLookup.GetInt(216772) <> 0)
                End If
                ' The second pair of flags needs two things. First, the node's style colour
                ' matches the default or IsNodeExcluded returns True. Second, the normalized key
                ' text of a looked-up cell, compared against a normalized manifest string, gives a
                ' result different from a looked-up value. The parentheses make the Or apply
                ' before the And.
                If (AppHelpers.ObjectEqualityChecker.Matches(AppHelpers.StyleColorReader.Transform(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(tgv_Taxonomy.CurrentNode)), AppHelpers.NodeStyleColorProvider.CreateDefault()) Or IsNodeExcluded(tgv_Taxonomy.CurrentNode)) And AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(216776))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(364919)), AppHelpers.EnumLookup.GetInt(216780) <> 0) <> AppHelpers.EnumLookup.GetInt(216784) Then
                    AppHelpers.NodeCellReadOnlySetter.SetFlag(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(216788)), AppHelpers.EnumLookup.GetInt(216792) <> 0)
                    AppHelpers.NodeCellReadOnlySetter.SetFlag(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(216796)), AppHelpers.EnumLookup.GetInt(216800) <> 0)
                Else
                    AppHelpers.NodeCellReadOnlySetter.SetFlag(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(216804)), AppHelpers.EnumLookup.GetInt(216808) <> 0)
                    AppHelpers.NodeCellReadOnlySetter.SetFlag(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(216812)), AppHelpers.EnumLookup.GetInt(216816) <> 0)
                    ' Editing starts only when the selection from TreeGridCellReader.GetSelection
                    ' has zero entries. The current cell is set before GridEditStarter.Apply is
                    ' called on the grid.
                    If AppHelpers.RowIndexer.GetCount(AppHelpers.TreeGridCellReader.GetSelection(tgv_Taxonomy)) = 0 Then
                        AppHelpers.GridCurrentCellSetter.SetCurrentCell(tgv_Taxonomy, AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(216820)))
                        AppHelpers.GridEditStarter.Apply(tgv_Taxonomy, AppHelpers.EnumLookup.GetInt(216824) <> 0)
                    End If
                End If
            End If
        ElseIf CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)) = AppHelpers.EnumLookup.GetInt(216828) And If(tgv_Taxonomy.CurrentNode Is Nothing, 1, 0) = AppHelpers.EnumLookup.GetInt(216832) Then
            ' The If(...,1,0) node test, compared with a looked-up value, decides whether this key
            ' opens the properties dialog; OpenPropertiesDialog gets Nothing for both arguments.
            OpenPropertiesDialog(Nothing, Nothing)
        ElseIf CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)) = AppHelpers.EnumLookup.GetInt(216836) And If(tgv_Taxonomy.CurrentNode Is Nothing, 1, 0) = AppHelpers.EnumLookup.GetInt(216840) Then
            ' Moves the current cell to a looked-up column of the current node and writes a
            ' manifest message to EventLog.
            AppHelpers.GridCurrentCellSetter.SetCurrentCell(tgv_Taxonomy, AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.EnumLookup.GetInt(216844)))
            AppHelpers.EventLog.Write(AppHelpers.ManifestDataHolder.GetString2(364970))
        ElseIf AppHelpers.ControlKeyChecker.IsControlKey(e) And CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)) = AppHelpers.EnumLookup.GetInt(216848) Then
            If Not IsNothing(tgv_Taxonomy.CurrentNode) Then
                ' ExpandAllNodes starts from the current node and is skipped when no node is
                ' current.
                ExpandAllNodes(tgv_Taxonomy.CurrentNode)
            End If
        ElseIf CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)) = AppHelpers.EnumLookup.GetInt(216852) Then
            ' ProcessCurrentNode receives a flag taken from a lookup, not one computed from the
            ' key event.
            ProcessCurrentNode(AppHelpers.EnumLookup.GetInt(216856) <> 0)
        ElseIf AppHelpers.ControlKeyChecker.IsControlKey(e) And CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)) = AppHelpers.EnumLookup.GetInt(216860) And If(tgv_Taxonomy.CurrentNode Is Nothing, 1, 0) = AppHelpers.EnumLookup.GetInt(216864) Then
            ' Deletion proceeds only when the node's style colour matches the
            ' NodeStyleColorProvider default, the same test used for ChangeSign in the context
            ' menu; recoloured nodes are left in place.
            If AppHelpers.DefaultColorMatcher.Matches(AppHelpers.StyleColorReader.Transform(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(tgv_Taxonomy.CurrentNode)), AppHelpers.NodeStyleColorProvider.CreateDefault()) Then
                DeleteCurrentNode()
            End If
        ElseIf AppHelpers.ShiftKeyChecker.IsShiftKey(e) And CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)) = AppHelpers.EnumLookup.GetInt(216868) And If(tgv_Taxonomy.CurrentNode Is Nothing, 1, 0) = AppHelpers.EnumLookup.GetInt(216872) Then
            ' A beep sounds before TextActionHelper.Open is handed the key text of a looked-up
            ' cell of the current node.
            AppHelpers.AlertBeeper.Run()
            AppHelpers.TextActionHelper.Open(AppHelpers.KeyConverter.ToKey(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)(AppHelpers.EnumLookup.GetInt(216884))))
        ElseIf AppHelpers.ControlKeyChecker.IsControlKey(e) And CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)) = AppHelpers.EnumLookup.GetInt(216888) Then
            ' For this paste shortcut, one manifest substring is removed from the clipboard text,
            ' which is then split on a manifest separator using looked-up split options.
            Dim clipText As String = AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.ClipboardReader.GetText()), AppHelpers.ManifestDataHolder.GetString2(4552), "")
            Dim parts As String() = AppHelpers.StringSplitter.Split(clipText, New String() {AppHelpers.ManifestDataHolder.GetString2(157406)}, CType(AppHelpers.EnumLookup.GetInt(216900), StringSplitOptions))
            ' _indexList2 is reassigned to the result of ListFactory.CreateStyle before parsing,
            ' so entries from an earlier paste are not reused, even when this paste matches none
            ' of the counts below.
            _indexList2 = AppHelpers.ListFactory.CreateStyle()
            ' The number of parts selects how many entries are added. For the first count, one
            ' part is added. For the other two counts, a chosen part is checked for a second
            ' separator. If it is there, one outer part and one sub-part are added; otherwise two
            ' or three outer parts are added directly.
            If parts.Length = AppHelpers.EnumLookup.GetInt(216904) Then
                AppHelpers.ListIndexer.Add(_indexList2, parts(AppHelpers.EnumLookup.GetInt(216908)))
            ElseIf parts.Length = AppHelpers.EnumLookup.GetInt(216912) Then
                If AppHelpers.StringMatcher.Contains(parts(AppHelpers.EnumLookup.GetInt(216916)), AppHelpers.ManifestDataHolder.GetString2(58765)) Then
                    ' The sub-part comes from splitting the tested part on that same separator,
                    ' again with looked-up split options.
                    Dim subParts As String() = AppHelpers.StringSplitter.Split(parts(AppHelpers.EnumLookup.GetInt(216920)), New String() {AppHelpers.ManifestDataHolder.GetString2(58765)}, CType(AppHelpers.EnumLookup.GetInt(216932), StringSplitOptions))
                    AppHelpers.ListIndexer.Add(_indexList2, parts(AppHelpers.EnumLookup.GetInt(216936)))
                    AppHelpers.ListIndexer.Add(_indexList2, subParts(AppHelpers.EnumLookup.GetInt(216940)))
                Else
                    AppHelpers.ListIndexer.Add(_indexList2, parts(AppHelpers.EnumLookup.GetInt(216944)))
                    AppHelpers.ListIndexer.Add(_indexList2, parts(AppHelpers.EnumLookup.GetInt(216948)))
                End If
            ElseIf parts.Length = AppHelpers.EnumLookup.GetInt(216952) Then
                If AppHelpers.StringMatcher.Contains(parts(AppHelpers.EnumLookup.GetInt(216956)), AppHelpers.ManifestDataHolder.GetString2(58765)) Then
                    ' Same sub-part handling as the two-way case above, for the third count.
                    Dim subParts As String() = AppHelpers.StringSplitter.Split(parts(AppHelpers.EnumLookup.GetInt(216960)), New String() {AppHelpers.ManifestDataHolder.GetString2(58765)}, CType(AppHelpers.EnumLookup.GetInt(216972), StringSplitOptions))
                    AppHelpers.ListIndexer.Add(_indexList2, parts(AppHelpers.EnumLookup.GetInt(216976)))
                    AppHelpers.ListIndexer.Add(_indexList2, subParts(AppHelpers.EnumLookup.GetInt(216980)))
                Else
                    AppHelpers.ListIndexer.Add(_indexList2, parts(AppHelpers.EnumLookup.GetInt(216984)))
                    AppHelpers.ListIndexer.Add(_indexList2, parts(AppHelpers.EnumLookup.GetInt(216988)))
                    AppHelpers.ListIndexer.Add(_indexList2, parts(AppHelpers.EnumLookup.GetInt(216992)))
                End If
            End If
            ' SaveNodeValues runs only when _indexList2 holds more entries than a looked-up
            ' threshold; a paste whose part count matches none of the three counts adds nothing
            ' beforehand.
            If AppHelpers.ListCounter.Count(_indexList2) > AppHelpers.EnumLookup.GetInt(216996) Then
                SaveNodeValues(tgv_Taxonomy.CurrentNode)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns one of five looked-up codes for a node, which ShowContextMenu maps to GoToNote and
    ''' GoToParent states. Three queries run against the same ExportData table, each matching a
    ''' different key column to a cell of the node. The first query with more rows than its
    ''' threshold decides the result; after them FindNodeCodes is tried, then a fallback code.
    ''' </summary>
    Private Function ClassifyNode(node As AdvancedDataGridView.TreeGridNode) As Integer
        Dim result As Integer
        ' All three queries run on every call, even when the first one already decides the result.
        Dim noteRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12650)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(219394), AppHelpers.SessionState.ToStr(AppHelpers.NodeAccessor.GetCells(node)(AppHelpers.EnumLookup.GetInt(217008))), AppHelpers.ManifestDataHolder.GetString2(12688)))
        Dim tableRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12650)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(364979), AppHelpers.SessionState.ToStr(AppHelpers.NodeAccessor.GetCells(node)(AppHelpers.EnumLookup.GetInt(217020))), AppHelpers.ManifestDataHolder.GetString2(12688)))
        Dim subNoteRows As DataRow() = AppHelpers.RowSelector2.Select(AppHelpers.TableLookup.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ExportData), AppHelpers.ManifestDataHolder.GetString2(12650)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(365004), AppHelpers.SessionState.ToStr(AppHelpers.NodeAccessor.GetCells(node)(AppHelpers.EnumLookup.GetInt(217032))), AppHelpers.ManifestDataHolder.GetString2(12688)))
        ' Precedence example: if the first query finds no more rows than its threshold but the
        ' second does, the second code is returned, even when the third query would also pass.
        If noteRows.Length > AppHelpers.EnumLookup.GetInt(217036) Then
            result = AppHelpers.EnumLookup.GetInt(217040)
        ElseIf tableRows.Length > AppHelpers.EnumLookup.GetInt(217044) Then
            result = AppHelpers.EnumLookup.GetInt(217048)
        ElseIf subNoteRows.Length > AppHelpers.EnumLookup.GetInt(217052) Then
            result = AppHelpers.EnumLookup.GetInt(217056)
        ElseIf FindNodeCodes(node) Then
            result = AppHelpers.EnumLookup.GetInt(217060)
        Else
            ' The fallback code is returned when no query passes and FindNodeCodes returns False.
            result = AppHelpers.EnumLookup.GetInt(217064)
        End If
        Return result
    End Function

End Class
