' Handles activation of the current row in the taxonomy grid tgv_Taxonomy: it tests the row's
' cells, back colour and selection status in a fixed order and runs one action. ProcessCurrentNode
' first advances a staged workflow kept in _selectedCode, _pendingDescription and
' _linkedCellReference. It then checks text markers in the row's cells, and finally the row's
' colour and status. One marker branch calls PopulateTreeFromNode, which finds a matching
' ancestor, reads sheet, period and search values from a nearby row and rebuilds SecondaryTree.
' Panel1 is then moved onto the form and laid out over SplitContainer3. Any exception inside
' ProcessCurrentNode is shown in a message box rather than rethrown.
Imports AdvancedDataGridView

Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Climbs from the given node toward the root until a node's cell text, normalized and keyed,
    ''' contains the manifest marker. The loop has no other exit, so the caller must pass a node
    ''' that matches or has a matching ancestor. Exceptions reach the caller's handler.
    ''' </summary>
    Private Sub PopulateTreeFromNode(ByVal e As TreeGridNode)
        Dim flag As Integer
        While True
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(e.Cells, AppHelpers.ManifestKeyHolder.GetInt(212536))))), AppHelpers.ManifestDataHolder.GetString2(361310)) Then
                ' Moves to a sibling under the same parent, offset from the matched node's index
                ' by a manifest amount. The matched node must sit far enough into its parent's
                ' list for this index to exist.
                e = e.Parent.Nodes(e.Index - AppHelpers.ManifestKeyHolder.GetInt(212540))
                _activeSheetName = AppHelpers.StringConverter.ToText(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(e.Cells, AppHelpers.ManifestKeyHolder.GetInt(212544))))
                Dim filterText As String = AppHelpers.ManifestDataHolder.GetString2(360174)
                ' A one-off argument array for a late-bound indexed read of the node's cells. Its
                ' length and the single index it carries both come from the manifest, and the same
                ' pattern recurs below.
                Dim periodArgs As Object() = New Object(AppHelpers.ManifestKeyHolder.GetInt(212548) - 1) {}
                periodArgs(AppHelpers.ManifestKeyHolder.GetInt(212552)) = AppHelpers.ManifestKeyHolder.GetInt(212556)
                ' Joins a manifest prefix with the sibling's cell value to form a row filter,
                ' selects from dt_taxonomy, takes the row at a manifest position and reads one
                ' named column. An empty selection throws here, so nothing after it runs.
                _periodCode = AppHelpers.StringConverter.ToText(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.Select(dt_taxonomy, AppHelpers.StringConverter.ToText(AppHelpers.StringJoiner2.Join(filterText, AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(e), periodArgs, Nothing))))(AppHelpers.ManifestKeyHolder.GetInt(212560)), AppHelpers.ManifestDataHolder.GetString2(28060)))
                Dim searchArgs As Object() = New Object(AppHelpers.ManifestKeyHolder.GetInt(212564) - 1) {}
                searchArgs(AppHelpers.ManifestKeyHolder.GetInt(212568)) = AppHelpers.ManifestKeyHolder.GetInt(212572)
                _lastSearchText = AppHelpers.StringConverter.ToText(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(e), searchArgs, Nothing))
                ' LoadElementTree runs only after the sheet name, period code and search text are
                ' set, and before _elementNodes is enumerated.
                LoadElementTree()
                ' flag starts at a manifest value and grows by a manifest step before each
                ' element, so each AddGridNodes call gets the running value for its element.
                flag = AppHelpers.ManifestKeyHolder.GetInt(212576)
                ' Clearing first leaves only this call's elements in the tree, dropping those of
                ' an earlier activation.
                SecondaryTree.Nodes.Clear()

                For Each ent As ElementNode In _elementNodes
                    flag = flag + AppHelpers.ManifestKeyHolder.GetInt(212580)
                    Dim tn As TreeGridNode = SecondaryTree.Nodes.Add(ent.ElementName)

                    AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(tn.Cells, AppHelpers.ManifestKeyHolder.GetInt(212584)), ent.ElementName)

                    ' The ElementNode is stored as the tag, and counts and child rows are added
                    ' before the node is expanded.
                    AppHelpers.NodeTagSetter.SetTag(tn, ent)
                    LoadNodeCounts(tn)
                    AddGridNodes(tn, ent, flag)

                    tn.Expand()
                Next
                ' Stops at the first match, so only the nearest matching ancestor is used.
                Exit While
            End If
            e = e.Parent
        End While
    End Sub

    ''' <summary>
    ''' Acts on tgv_Taxonomy.CurrentNode. The checks run in a fixed order and the first that applies
    ''' ends the call, so reordering blocks changes which action wins when a row meets several
    ''' conditions.
    ''' </summary>
    Private Sub ProcessCurrentNode(Optional ByVal e As Boolean = False)
        Try
            ' Final stage: with a description already captured, this reads the link reference from
            ' the current row, saves, and resets all three workflow fields so the next call starts
            ' over. VB compares Nothing as equal to an empty string.
            If _pendingDescription <> "" Then
                Dim linkArgs As Object() = New Object(AppHelpers.ManifestKeyHolder.GetInt(212592) - 1) {}
                linkArgs(AppHelpers.ManifestKeyHolder.GetInt(212596)) = AppHelpers.ManifestKeyHolder.GetInt(212600)
                _linkedCellReference = AppHelpers.StringConverter.ToText(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode), linkArgs, Nothing))
                SaveToServer()
                AppHelpers.LabelTextSetter.SetText(StatusLabel, "")

                _selectedCode = ""
                _linkedCellReference = ""
                _pendingDescription = ""
                Exit Sub
            End If

            ' Middle stage: with a code selected but no description yet, this captures the
            ' description and shows a prompt. If that cell reads as empty, the next call repeats
            ' this stage.
            If _selectedCode <> "" Then
                Dim codeArgs As Object() = New Object(AppHelpers.ManifestKeyHolder.GetInt(212608) - 1) {}
                codeArgs(AppHelpers.ManifestKeyHolder.GetInt(212612)) = AppHelpers.ManifestKeyHolder.GetInt(212616)
                _pendingDescription = AppHelpers.StringConverter.ToText(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode), codeArgs, Nothing))

                AppHelpers.LabelTextSetter.SetText(StatusLabel, AppHelpers.ManifestDataHolder.GetString2(361337))
                Exit Sub
            End If

            Dim isTemplate As Boolean = AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.ManifestKeyHolder.GetInt(212620))))), AppHelpers.ManifestDataHolder.GetString2(340287))
            Dim templateArgs As Object() = New Object(AppHelpers.ManifestKeyHolder.GetInt(212624) - 1) {}
            templateArgs(AppHelpers.ManifestKeyHolder.GetInt(212628)) = AppHelpers.ManifestKeyHolder.GetInt(212632)
            ' Or evaluates both operands, so the late-bound read runs even when isTemplate is
            ' already true. Either marker sends the row to ResolveCurrentNode.
            If isTemplate Or AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode), templateArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(334142)) Then
                ResolveCurrentNode(Nothing, Nothing)
                Exit Sub
            End If

            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.ManifestKeyHolder.GetInt(212636))))), AppHelpers.ManifestDataHolder.GetString2(361521)) Then
                ExportSelectedDocument()
                Exit Sub
            End If

            Dim memberArgs As Object() = New Object(AppHelpers.ManifestKeyHolder.GetInt(212640) - 1) {}
            memberArgs(AppHelpers.ManifestKeyHolder.GetInt(212644)) = AppHelpers.ManifestKeyHolder.GetInt(212648)
            If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode), memberArgs, Nothing))), AppHelpers.ManifestDataHolder.GetString2(361546)) Then
                PopulateTreeFromNode(tgv_Taxonomy.CurrentNode)
                ' Panel1 leaves its parent and joins the form's own controls, so the location
                ' below is in form coordinates. That location is built from the two splitter
                ' offsets plus manifest margins, and the size from SplitContainer3's Panel2 minus
                ' margins.
                AppHelpers.ControlRemover.Remove(AppHelpers.ControlsAccessor.GetControls(AppHelpers.ParentControlGetter.GetParent(Panel1)), Panel1)
                AppHelpers.ControlWidthSetter.SetWidth(Panel1, AppHelpers.PanelWidth.GetWidth(AppHelpers.Panel2Accessor.GetPanel2(SplitContainer3)) - AppHelpers.ManifestKeyHolder.GetInt(212652))
                AppHelpers.ControlHeightSetter.SetHeight(Panel1, AppHelpers.ControlHeightReader.GetHeight(AppHelpers.Panel2Accessor.GetPanel2(SplitContainer3)) - AppHelpers.ManifestKeyHolder.GetInt(212656))
                AppHelpers.ControlAdder.Add(AppHelpers.ControlsAccessor.GetFormControls(Me), Panel1)
                AppHelpers.LocationSetter.SetLocation(Panel1, New Point(AppHelpers.SplitterLayoutReader.GetOffset(SplitContainer3) + AppHelpers.ManifestKeyHolder.GetInt(212660), AppHelpers.SplitterLayoutReader.GetOffset(SplitContainer1) + AppHelpers.ManifestKeyHolder.GetInt(212664)))
                AppHelpers.ControlRefresher2.Refresh(Panel1)
                ' Height is taken after the refresh so the tree fits the resized panel.
                AppHelpers.ControlHeightSetter.SetHeight(SecondaryTree, AppHelpers.ControlHeight.GetHeight(Panel1) - AppHelpers.ManifestKeyHolder.GetInt(212668))
                AppHelpers.LabelTextSetter.SetText(lbl_LineItm, AppHelpers.StringConverter.ToText(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, AppHelpers.ManifestKeyHolder.GetInt(212672)))))
                ' Starts from the tree width minus two column widths, then combines it through
                ' WidthAdder with a term and a fixed manifest amount. The term is a manifest
                ' constant or a third column's width, chosen by that column's visibility. Example:
                ' a 500 tree with 150 and 100 columns leaves 250 before those terms.
                AppHelpers.ColumnWidthSetter.SetWidth(AppHelpers.GridColumnReader.GetItem(AppHelpers.ColumnsAccessor.GetColumns(SecondaryTree), AppHelpers.ManifestKeyHolder.GetInt(212676)), AppHelpers.IntConverter.ToInteger(AppHelpers.WidthAdder.Add(AppHelpers.WidthAdder.Add(AppHelpers.ControlWidth.GetWidth(SecondaryTree) - AppHelpers.ColumnWidthReader.GetWidth(AppHelpers.GridColumnReader.GetItem(AppHelpers.ColumnsAccessor.GetColumns(SecondaryTree), AppHelpers.ManifestKeyHolder.GetInt(212680))) - AppHelpers.ColumnWidthReader.GetWidth(AppHelpers.GridColumnReader.GetItem(AppHelpers.ColumnsAccessor.GetColumns(SecondaryTree), AppHelpers.ManifestKeyHolder.GetInt(212684))), AppHelpers.ConditionalText.Choose(If(AppHelpers.ColumnVisibilityReader.IsVisible(AppHelpers.GridColumnReader.GetItem(AppHelpers.ColumnsAccessor.GetColumns(SecondaryTree), AppHelpers.ManifestKeyHolder.GetInt(212688))), 1, 0) = AppHelpers.ManifestKeyHolder.GetInt(212692), AppHelpers.ManifestKeyHolder.GetInt(212696), AppHelpers.ColumnWidthReader.GetWidth(AppHelpers.GridColumnReader.GetItem(AppHelpers.ColumnsAccessor.GetColumns(SecondaryTree), AppHelpers.ManifestKeyHolder.GetInt(212700))))), AppHelpers.ManifestKeyHolder.GetInt(212704))))
                AppHelpers.ControlTextWriter.SetText(txt_MemberSearch, "")
                SetSearchPlaceholder(Nothing, Nothing)
                ' Visibility and enabled state come from manifest values compared with zero. The
                ' grid changes state only after the panel is laid out, and focus moves to
                ' SecondaryTree last.
                AppHelpers.VisibilitySetter.SetVisible(Panel1, AppHelpers.ManifestKeyHolder.GetInt(212708) <> 0)
                AppHelpers.EnabledStateSetter.SetEnabled(tgv_Taxonomy, AppHelpers.ManifestKeyHolder.GetInt(212712) <> 0)
                AppHelpers.ControlFocuser.Focus(SecondaryTree)
                Exit Sub
            End If

            ' Rows whose back colour equals the blank value only open here: a collapsed row with
            ' children expands, and an expanded one stays expanded.
            If AppHelpers.ObjectEqualityChecker.Matches(AppHelpers.StyleBackColorReader.Convert(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(tgv_Taxonomy.CurrentNode)), AppHelpers.BlankColorProvider.GetValue()) Then
                If tgv_Taxonomy.CurrentNode.HasChildren Then
                    If Not tgv_Taxonomy.CurrentNode.Expanded Then
                        tgv_Taxonomy.CurrentNode.Expand()
                    End If
                End If
                Exit Sub
            End If

            ' When the caller passes True, only the save path runs, and only for two manifest
            ' status values. Any other status does nothing, and the colour branches below are
            ' never reached.
            If e Then
                Dim status As Integer = GetSelectionStatus()
                If status = AppHelpers.ManifestKeyHolder.GetInt(212716) Or status = AppHelpers.ManifestKeyHolder.GetInt(212720) Then
                    SaveNodeRows(tgv_Taxonomy.CurrentNode, AppHelpers.SpreadsheetStateReader.GetActiveWorksheet(Spreadsheet), "", "", "")
                    SaveTaxonomyData()
                    SyncNodeRows(tgv_Taxonomy.CurrentNode)
                End If
                Exit Sub
            End If

            ' For rows in the default node colour, the selection status picks one of four actions.
            ' An unmatched status does nothing.
            If AppHelpers.DefaultColorMatcher.Matches(AppHelpers.StyleColorReader.Convert(AppHelpers.DefaultCellStyleReader.GetDefaultCellStyle(tgv_Taxonomy.CurrentNode)), AppHelpers.NodeStyleColorProvider.CreateDefault()) Then
                Dim selection As Integer = GetSelectionStatus()
                ' Status zero saves the rows of the active worksheet, saves taxonomy data, syncs
                ' the node, opens conditional tags for a cell's text and reorders the node, in
                ' that order.
                If selection = 0 Then
                    SaveNodeRows(tgv_Taxonomy.CurrentNode, AppHelpers.SpreadsheetStateReader.GetActiveWorksheet(Spreadsheet), "", "", "")
                    SaveTaxonomyData()
                    SyncNodeRows(tgv_Taxonomy.CurrentNode)
                    Dim tagArgs As Object() = New Object(AppHelpers.ManifestKeyHolder.GetInt(212724) - 1) {}
                    tagArgs(AppHelpers.ManifestKeyHolder.GetInt(212728)) = AppHelpers.ManifestKeyHolder.GetInt(212732)
                    OpenConditionalTags(AppHelpers.StringConverter.ToText(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode), tagArgs, Nothing)))
                    ReorderNode(tgv_Taxonomy.CurrentNode)
                ElseIf selection = AppHelpers.ManifestKeyHolder.GetInt(212736) Then
                    ' A confirming answer rebuilds the taxonomy rows and shows the context menu at
                    ' the stored position. Any other answer ends the call unchanged.
                    If AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(361577), AppHelpers.ManifestDataHolder.GetString2(81721), AppHelpers.ManifestKeyHolder.GetInt(212740), AppHelpers.ManifestKeyHolder.GetInt(212744)) = AppHelpers.ManifestKeyHolder.GetInt(212748) Then
                        RebuildTaxonomyRows(AppHelpers.SpreadsheetStateReader.GetActiveWorksheet(Spreadsheet))
                        AppHelpers.ContextMenuShower.Show(ContextMenuStrip2, tgv_Taxonomy, _contextMenuX, _columnIndex)
                        Exit Sub
                    End If
                ElseIf selection = AppHelpers.ManifestKeyHolder.GetInt(212752) Then
                    ' This status shows the menu directly, with no confirmation or rebuild.
                    AppHelpers.ContextMenuShower.Show(ContextMenuStrip2, tgv_Taxonomy, _contextMenuX, _columnIndex)
                    Exit Sub
                ElseIf selection = AppHelpers.ManifestKeyHolder.GetInt(212756) Then
                    ' Same confirmation, but agreement rebuilds, then saves, syncs and opens
                    ' conditional tags, without the menu or a reorder.
                    If AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(361577), AppHelpers.ManifestDataHolder.GetString2(81721), AppHelpers.ManifestKeyHolder.GetInt(212760), AppHelpers.ManifestKeyHolder.GetInt(212764)) = AppHelpers.ManifestKeyHolder.GetInt(212768) Then
                        RebuildTaxonomyRows(AppHelpers.SpreadsheetStateReader.GetActiveWorksheet(Spreadsheet))
                        SaveNodeRows(tgv_Taxonomy.CurrentNode, AppHelpers.SpreadsheetStateReader.GetActiveWorksheet(Spreadsheet), "", "", "")
                        SaveTaxonomyData()
                        SyncNodeRows(tgv_Taxonomy.CurrentNode)
                        Dim rowArgs As Object() = New Object(AppHelpers.ManifestKeyHolder.GetInt(212772) - 1) {}
                        rowArgs(AppHelpers.ManifestKeyHolder.GetInt(212776)) = AppHelpers.ManifestKeyHolder.GetInt(212780)
                        OpenConditionalTags(AppHelpers.StringConverter.ToText(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode), rowArgs, Nothing)))
                    End If
                End If
            ElseIf tgv_Taxonomy.CurrentNode.HasChildren Then
                ' Rows outside the default colour that have children toggle between expanded and
                ' collapsed, and childless rows do nothing.
                If Not tgv_Taxonomy.CurrentNode.Expanded Then
                    tgv_Taxonomy.CurrentNode.Expand()
                Else
                    tgv_Taxonomy.CurrentNode.Collapse()
                End If
            End If
        Catch ex As Exception
            ' Workflow fields are not reset on failure, so a throwing SaveToServer leaves
            ' _pendingDescription set and the next call retries the final stage.
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
