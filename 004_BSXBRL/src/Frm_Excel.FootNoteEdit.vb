' This partial form code drives the taxonomy tree grid and its footnote menu. When a node expands,
' each child node is recoloured and may get the modified font, based on row lookups against tables
' in the shared AppSettings.ExportData DataSet and against dt_taxonomy. Selection, click and
' activation events pass the current node to helper routines, and UpdateTaxonomyNode writes a
' value for a node through _remoteServer. The four footnote menu handlers open a new
' frm_AddTrailFootNote for the current node and read the shared FootNoteChanged flag after the
' modal dialog closes. ReloadTaxonomy3 then swaps in a fresh copy of the fact table so later
' lookups see the dialog's changes.
Imports System.Data.SqlClient
Imports DevExpress.Utils.Menu
Imports AdvancedDataGridView
Imports DevExpress.Spreadsheet
Imports App

Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Styles each direct child of the expanding node in stages: base colour, up to three font
    ''' checks (one per period value), row sync, then a chain of colour branches that end early with
    ''' Continue For. Every cell read uses the late-bound indexer with a one-element argument array
    ''' whose size, slot and value come from ManifestKeyHolder. Each filter string is built from
    ''' literal pieces plus cleaned cell or row values.
    ''' </summary>
    Private Sub OnTaxonomyExpanding(ByVal e As Object, ByVal f As ExpandingEventArgs) Handles tgv_Taxonomy.NodeExpanding
        ' Only the immediate children are visited. Deeper nodes are styled when their own parent
        ' is expanded.
        For Each node As TreeGridNode In f.Node.Nodes
            ' The Try sits inside the loop, so an exception on one child drops the rest of that
            ' child's styling and the loop moves on to the next sibling.
            Try
                ToggleNodeFontFallback(node)
                ' Because this is And rather than AndAlso, IsNodeInTaxonomy runs even for nodes
                ' without children.
                If IsNodeInTaxonomy(node) And node.HasChildren Then
                    StyleAppearanceSetter.SetColor(DefaultCellStyleReader.GetDefaultCellStyle(node), ColorPalette.GetColor())
                Else
                    StyleAppearanceSetter.SetColor(DefaultCellStyleReader.GetDefaultCellStyle(node), ColorProvider.GetColor())
                End If

                ' The first font check looks in the fact table for a row that matches this node's
                ' key cell and the AppSettings.Original period. If more rows match than the
                ' configured threshold, the node is marked with the modified font. The two checks
                ' that follow repeat the same steps with AppSettings.Current and
                ' AppSettings.ElapsedSeconds.
                Dim originalTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(364744))
                Dim originalFilter As String = ManifestDataHolder.GetString2(129004)
                Dim originalCells As Object = NodeAccessor.GetCells(node)
                Dim originalArgs As Object() = New Object(ManifestKeyHolder.GetInt(228868) - 1) {}
                originalArgs(ManifestKeyHolder.GetInt(228872)) = ManifestKeyHolder.GetInt(228876)
                If RowSelector2.Select(originalTable, FilterBuilder2.BuildFilter(originalFilter, SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(originalCells, originalArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.Original)).Length > ManifestKeyHolder.GetInt(228880) Then
                    SetModifiedFont(node, ManifestKeyHolder.GetInt(228884))
                End If

                Dim currentTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(364744))
                Dim currentFilter As String = ManifestDataHolder.GetString2(129004)
                Dim currentCells As Object = NodeAccessor.GetCells(node)
                Dim currentArgs As Object() = New Object(ManifestKeyHolder.GetInt(228888) - 1) {}
                currentArgs(ManifestKeyHolder.GetInt(228892)) = ManifestKeyHolder.GetInt(228896)
                If RowSelector2.Select(currentTable, FilterBuilder2.BuildFilter(currentFilter, SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(currentCells, currentArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.Current)).Length > ManifestKeyHolder.GetInt(228900) Then
                    SetModifiedFont(node, ManifestKeyHolder.GetInt(228904))
                End If

                ' The third period check runs only when AppSettings.ColumnCount equals the
                ' configured value, so the grid can show two or three period columns.
                If AppSettings.ColumnCount = ManifestKeyHolder.GetInt(228908) Then
                    Dim totalTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(364744))
                    Dim totalFilter As String = ManifestDataHolder.GetString2(129004)
                    Dim totalCells As Object = NodeAccessor.GetCells(node)
                    Dim totalArgs As Object() = New Object(ManifestKeyHolder.GetInt(228912) - 1) {}
                    totalArgs(ManifestKeyHolder.GetInt(228916)) = ManifestKeyHolder.GetInt(228920)
                    If RowSelector2.Select(totalTable, FilterBuilder2.BuildFilter(totalFilter, SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(totalCells, totalArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.ElapsedSeconds)).Length > ManifestKeyHolder.GetInt(228924) Then
                        SetModifiedFont(node, ManifestKeyHolder.GetInt(228928))
                    End If
                End If

                ' This sync runs for every child that reaches this point, after the font checks
                ' and before any colour branch can skip the rest of the loop body.
                SyncNodeRows2(node)

                Dim codeCells As Object = NodeAccessor.GetCells(node)
                Dim codeArgs As Object() = New Object(ManifestKeyHolder.GetInt(228932) - 1) {}
                codeArgs(ManifestKeyHolder.GetInt(228936)) = ManifestKeyHolder.GetInt(228940)
                ' If the normalised key cell contains the marker text, the node gets the default
                ' colour and none of the later colour rules apply.
                If StringMatcher.Contains(TextNormalizer.Normalize(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(codeCells, codeArgs, Nothing))), ManifestDataHolder.GetString2(334142)) Then
                    ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), NodeStyleColorProvider.CreateDefault())
                    Continue For
                End If

                Dim taxonomyFilter As String = ManifestDataHolder.GetString2(377315)
                Dim periodCells As Object = NodeAccessor.GetCells(node)
                Dim periodArgs As Object() = New Object(ManifestKeyHolder.GetInt(228944) - 1) {}
                periodArgs(ManifestKeyHolder.GetInt(228948)) = ManifestKeyHolder.GetInt(228952)
                ' The period branch runs only when dt_taxonomy holds more matching rows than the
                ' threshold for this node's key cell.
                If RowSelector2.Select(dt_taxonomy, FilterBuilder.BuildFilter(taxonomyFilter, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(periodCells, periodArgs, Nothing)))).Length > ManifestKeyHolder.GetInt(228956) Then
                    Dim rowFilter As String = ManifestDataHolder.GetString2(377315)
                    Dim rowCells As Object = NodeAccessor.GetCells(node)
                    Dim rowArgs As Object() = New Object(ManifestKeyHolder.GetInt(228960) - 1) {}
                    rowArgs(ManifestKeyHolder.GetInt(228964)) = ManifestKeyHolder.GetInt(228968)
                    ' The same query runs again, and the row at the configured index supplies the
                    ' period fields read below.
                    Dim periodRow As DataRow = RowSelector2.Select(dt_taxonomy, FilterBuilder.BuildFilter(rowFilter, App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(rowCells, rowArgs, Nothing))))(ManifestKeyHolder.GetInt(228972))
                    ' Both arms of this test build a filter on a second export table, alternating
                    ' literal fragments with cleaned values from the node's cells and from
                    ' periodRow, then join them with ArrayJoiner. A match paints the node with the
                    ' blank colour and ends its processing. The arms differ in the marker tested
                    ' and in which periodRow column and node cells they use.
                    If StringMatcher.Contains(TextNormalizer.Normalize(App.KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(228976))))), ManifestDataHolder.GetString2(377324)) Then
                        Dim flagTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(377341))
                        Dim flagParts As String() = New String(ManifestKeyHolder.GetInt(228980) - 1) {}
                        flagParts(ManifestKeyHolder.GetInt(228984)) = ManifestDataHolder.GetString2(377364)
                        flagParts(ManifestKeyHolder.GetInt(228988)) = SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(228992))))))
                        flagParts(ManifestKeyHolder.GetInt(228996)) = ManifestDataHolder.GetString2(377403)
                        flagParts(ManifestKeyHolder.GetInt(229000)) = SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(periodRow, ManifestDataHolder.GetString2(36402)))))
                        flagParts(ManifestKeyHolder.GetInt(229004)) = ManifestDataHolder.GetString2(377452)
                        flagParts(ManifestKeyHolder.GetInt(229008)) = SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(periodRow, ManifestDataHolder.GetString2(81691)))))
                        flagParts(ManifestKeyHolder.GetInt(229012)) = ManifestDataHolder.GetString2(12688)
                        If RowSelector2.Select(flagTable, ArrayJoiner.JoinValues(flagParts)).Length > ManifestKeyHolder.GetInt(229016) Then
                            StyleAppearanceSetter.SetColor(DefaultCellStyleReader.GetDefaultCellStyle(node), BlankColorProvider.GetColor())
                            Continue For
                        End If
                    Else
                        Dim editTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(377341))
                        Dim editParts As String() = New String(ManifestKeyHolder.GetInt(229020) - 1) {}
                        editParts(ManifestKeyHolder.GetInt(229024)) = ManifestDataHolder.GetString2(377501)
                        editParts(ManifestKeyHolder.GetInt(229028)) = SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(229032))))))
                        editParts(ManifestKeyHolder.GetInt(229036)) = ManifestDataHolder.GetString2(377540)
                        ' This cell value is normalised and a fixed substring is removed before it
                        ' goes into the filter, so stored values that lack that substring can
                        ' still match.
                        editParts(ManifestKeyHolder.GetInt(229040)) = SessionState.ToStr(StringReplacer.Replace(TextNormalizer.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(229044)))))), ManifestDataHolder.GetString2(377587), ""))
                        editParts(ManifestKeyHolder.GetInt(229048)) = ManifestDataHolder.GetString2(377600)
                        editParts(ManifestKeyHolder.GetInt(229052)) = SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(periodRow, ManifestDataHolder.GetString2(36402)))))
                        editParts(ManifestKeyHolder.GetInt(229056)) = ManifestDataHolder.GetString2(377651)
                        editParts(ManifestKeyHolder.GetInt(229060)) = SessionState.ToStr(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(periodRow, ManifestDataHolder.GetString2(377702)))))
                        editParts(ManifestKeyHolder.GetInt(229064)) = ManifestDataHolder.GetString2(12688)
                        If RowSelector2.Select(editTable, ArrayJoiner.JoinValues(editParts)).Length > ManifestKeyHolder.GetInt(229068) Then
                            StyleAppearanceSetter.SetColor(DefaultCellStyleReader.GetDefaultCellStyle(node), BlankColorProvider.GetColor())
                            Continue For
                        End If
                    End If
                End If

                ' The final rule applies only when the style colour read back still equals the
                ' default colour.
                If DefaultColorMatcher.AreEqual(StyleColorReader.ReadColor(DefaultCellStyleReader.GetDefaultCellStyle(node)), NodeStyleColorProvider.CreateDefault()) Then
                    Dim codePrefix As String = ManifestDataHolder.GetString2(12799)
                    Dim labelCells As Object = NodeAccessor.GetCells(node)
                    Dim labelArgs As Object() = New Object(ManifestKeyHolder.GetInt(229072) - 1) {}
                    labelArgs(ManifestKeyHolder.GetInt(229076)) = ManifestKeyHolder.GetInt(229080)
                    ' codeKey wraps the normalised code text in a fixed prefix and suffix. It is
                    ' then used as the match value in the code-table filter below.
                    Dim codeKey As String = FilterBuilder3.BuildFilter(codePrefix, NormalizeCode(StringConverter.ToText(App.LateIndexReader.InvokeGet(labelCells, labelArgs, Nothing))), ManifestDataHolder.GetString2(359735))
                    ' The nearest ancestor's label is part of the label-table filter, so the same
                    ' label under a different ancestor does not count as a match.
                    Dim ancestorLabel As String = FindAncestorLabel(node)
                    Dim labelTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(82950))
                    Dim labelParts As String() = New String(ManifestKeyHolder.GetInt(229084) - 1) {}
                    labelParts(ManifestKeyHolder.GetInt(229088)) = ManifestDataHolder.GetString2(360050)
                    labelParts(ManifestKeyHolder.GetInt(229092)) = SessionState.ToStr(ValueUnwrapper.GetObject(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(229096)))))
                    labelParts(ManifestKeyHolder.GetInt(229100)) = ManifestDataHolder.GetString2(377715)
                    labelParts(ManifestKeyHolder.GetInt(229104)) = SessionState.AsText(ancestorLabel)
                    labelParts(ManifestKeyHolder.GetInt(229108)) = ManifestDataHolder.GetString2(12688)
                    ' labelFound is computed first. Because the test below uses Or, the code table
                    ' is queried even when labelFound is already True.
                    Dim labelFound As Boolean = RowSelector2.Select(labelTable, ArrayJoiner.JoinValues(labelParts)).Length > ManifestKeyHolder.GetInt(229112)
                    Dim codeTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(307736))
                    Dim codeParts As String() = New String(ManifestKeyHolder.GetInt(229116) - 1) {}
                    codeParts(ManifestKeyHolder.GetInt(229120)) = ManifestDataHolder.GetString2(12669)
                    Dim codeKeyCells As Object = NodeAccessor.GetCells(node)
                    Dim codeKeyArgs As Object() = New Object(ManifestKeyHolder.GetInt(229128) - 1) {}
                    codeKeyArgs(ManifestKeyHolder.GetInt(229132)) = ManifestKeyHolder.GetInt(229136)
                    codeParts(ManifestKeyHolder.GetInt(229124)) = SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(codeKeyCells, codeKeyArgs, Nothing)))
                    codeParts(ManifestKeyHolder.GetInt(229140)) = ManifestDataHolder.GetString2(339998)
                    codeParts(ManifestKeyHolder.GetInt(229144)) = SessionState.AsText(codeKey)
                    codeParts(ManifestKeyHolder.GetInt(229148)) = ManifestDataHolder.GetString2(360228)
                    ' A node qualifies when it matches by label or by code, and when the contains
                    ' test, mapped to 1 or 0, equals the configured integer. So whether the marker
                    ' must be present or absent depends on that configured value. A qualifying
                    ' node gets the default colour; any other node falls through to the foreground
                    ' colour below.
                    If (labelFound Or RowSelector2.Select(codeTable, ArrayJoiner.JoinValues(codeParts)).Length > ManifestKeyHolder.GetInt(229152)) And (If(StringMatcher.Contains(TextNormalizer.Normalize(App.KeyConverter.ToKey(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(node.Cells, ManifestKeyHolder.GetInt(229156))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(339580))), 1, 0) = ManifestKeyHolder.GetInt(229160)) Then
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), NodeStyleColorProvider.CreateDefault())
                        Continue For
                    End If
                    ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), ForeColorProvider.GetColor())
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Stores the current node's key cell text in _selectedCode for later use and shows a fixed
    ''' status message.
    ''' </summary>
    Private Sub CaptureSelectedCode(ByVal e As Object, ByVal f As EventArgs)
        Dim cells As Object = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
        Dim cellArgs As Object() = New Object(ManifestKeyHolder.GetInt(229164) - 1) {}
        cellArgs(ManifestKeyHolder.GetInt(229168)) = ManifestKeyHolder.GetInt(229172)
        _selectedCode = StringConverter.ToText(App.LateIndexReader.InvokeGet(cells, cellArgs, Nothing))
        LabelTextSetter.SetText(StatusLabel, ManifestDataHolder.GetString2(377748))
    End Sub

    ''' <summary>
    ''' Every change of selection passes the newly current node to SaveTreeNode.
    ''' </summary>
    Private Sub OnSelectedNodeChanged(ByVal e As Object, ByVal f As EventArgs) Handles tgv_Taxonomy.SelectionChanged
        SaveTreeNode(tgv_Taxonomy.CurrentNode)
    End Sub

    ''' <summary>
    ''' Re-initialises the remote connection on every call, then builds one SQL statement from
    ''' literal fragments, the new value f and the node's key cell. On success it reloads the
    ''' taxonomy and resyncs the node's rows. On failure it shows the connection status and clears
    ''' one of the node's cells.
    ''' </summary>
    Private Sub UpdateTaxonomyNode(ByVal e As TreeGridNode, ByVal f As String)
        _remoteServer.InitialiseConn(AppSettings.Connection, FilterBuilder.BuildFilter(AppSettings.ConnectionString, AppSettings.SourcePath), AppPaths2.GetPath(), ManifestKeyHolder.GetInt(229176))
        Dim sqlParts As String() = New String(ManifestKeyHolder.GetInt(229180) - 1) {}
        sqlParts(ManifestKeyHolder.GetInt(229184)) = ManifestDataHolder.GetString2(377930)
        ' Single quotes are doubled so the value stays inside its SQL string literal. For example,
        ' O'Brien becomes O''Brien.
        sqlParts(ManifestKeyHolder.GetInt(229188)) = SessionState.ToStr(Replace(f, "'", "''"))
        sqlParts(ManifestKeyHolder.GetInt(229192)) = ManifestDataHolder.GetString2(378001)
        Dim keyCells As Object = NodeAccessor.GetCells(e)
        Dim keyArgs As Object() = New Object(ManifestKeyHolder.GetInt(229200) - 1) {}
        keyArgs(ManifestKeyHolder.GetInt(229204)) = ManifestKeyHolder.GetInt(229208)
        sqlParts(ManifestKeyHolder.GetInt(229196)) = Replace(SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(keyCells, keyArgs, Nothing))), "'", "''")
        sqlParts(ManifestKeyHolder.GetInt(229212)) = ManifestDataHolder.GetString2(12688)
        Dim sql As String = ArrayJoiner.JoinValues(sqlParts)
        ' Success means either more affected rows than the threshold, or a comparison of
        ' ConnectionStatus with the empty string that returns the configured result. Or evaluates
        ' both sides, and the execute call runs first, so the status compared is the one that call
        ' set.
        If IntConverter.ToInteger(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, sql, AppSettings.ConnectionStatus, Nothing)) > ManifestKeyHolder.GetInt(229216) Or App.StringComparer.CompareString(StringConverter2.AsString(AppSettings.ConnectionStatus), "", ManifestKeyHolder.GetInt(229220) <> 0) = ManifestKeyHolder.GetInt(229224) Then
            ReloadTaxonomy2()
            SyncNodeRows2(e)
            Return
        End If
        ' On failure the status text is shown and the node's cell is reset to empty.
        Dim msgbx As DialogResult = MessageDisplayer.Show(AppSettings.ConnectionStatus)
        CellWriter.SetValue(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(229228)), "")
    End Sub

    ''' <summary>
    ''' Moves the grid's current cell to a fixed column of the current node, then writes a fixed
    ''' entry to the event log.
    ''' </summary>
    Private Sub ShowNodeStatus(ByVal e As Object, ByVal f As EventArgs)
        GridCurrentCellSetter.SetValue(tgv_Taxonomy, CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(229232)))
        App.EventLog.Write(ManifestDataHolder.GetString2(364970))
    End Sub

    ''' <summary>
    ''' Sends an empty value for the current node, clears the same cell locally and resyncs with
    ''' SyncNodeRows. On success UpdateTaxonomyNode has already run SyncNodeRows2 as well.
    ''' </summary>
    Private Sub OnNodeRefreshRequested(ByVal e As Object, ByVal f As EventArgs)
        UpdateTaxonomyNode(tgv_Taxonomy.CurrentNode, "")
        CellWriter.SetValue(CellCollectionAccessor.GetCell(tgv_Taxonomy.CurrentNode.Cells, ManifestKeyHolder.GetInt(229236)), "")
        SyncNodeRows(tgv_Taxonomy.CurrentNode)
    End Sub

    Private Sub OnRefreshClicked(ByVal e As Object, ByVal f As EventArgs)
        ProcessSelectedColumns()
    End Sub

    ''' <summary>
    ''' Both the click and the activation handlers check for a null CurrentNode before expanding its
    ''' details, so clicks on empty grid space do nothing.
    ''' </summary>
    Private Sub OnTaxonomyClicked(ByVal e As Object, ByVal f As EventArgs)
        If Not tgv_Taxonomy.CurrentNode Is Nothing Then
            ExpandNodeDetails(tgv_Taxonomy.CurrentNode)
        End If
    End Sub

    Private Sub OnTaxonomyActivated(ByVal e As Object, ByVal f As EventArgs)
        If Not tgv_Taxonomy.CurrentNode Is Nothing Then
            ExpandNodeDetails(tgv_Taxonomy.CurrentNode)
        End If
    End Sub

    ''' <summary>
    ''' Finds the column index by its name in the grid's columns and returns the text of that column
    ''' in the node's parent row. Any exception in the lookup, such as a missing column or parent,
    ''' yields an empty string instead.
    ''' </summary>
    Private Function GetParentCellValue(ByVal e As TreeGridNode) As String
        Try
            ' The configured starting value is replaced at once by the index looked up by column
            ' name.
            Dim Elmntidindx As Integer = ManifestKeyHolder.GetInt(229240)
            Elmntidindx = SelectedCountGetter.GetIndex(NamedColumnGetter.GetColumn(ColumnsAccessor.GetColumns(tgv_Taxonomy), ManifestDataHolder.GetString2(27604)))
            GetParentCellValue = StringConverter.ToText(CellValueReader.GetCellValue(CellCollectionAccessor.GetCell(e.Parent.Cells, Elmntidindx)))
        Catch ex As Exception
            GetParentCellValue = ""
        End Try
    End Function

    ''' <summary>
    ''' Opens the footnote dialog in edit mode for the Original period. Before that it records the
    ''' parent cell value and the ancestor key in the two year-text fields that the dialog flow
    ''' reads. If a fact row already exists for the node and period, one of its fields is passed to
    ''' the dialog as dt_fr; otherwise dt_fr stays empty.
    ''' </summary>
    Private Sub OnEditFootNoteClick(ByVal e As Object, ByVal f As EventArgs) Handles CurrentYearToolStripMenuItem1.Click
        Try
            _currentYearText = GetParentCellValue(tgv_Taxonomy.CurrentNode)
            _previousYearText = FindAncestorKey(tgv_Taxonomy.CurrentNode)
            Dim dt_fr As String = ""
            Dim factTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(364744))
            Dim factFilter As String = ManifestDataHolder.GetString2(129004)
            Dim factCells As Object = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
            Dim factArgs As Object() = New Object(ManifestKeyHolder.GetInt(229244) - 1) {}
            factArgs(ManifestKeyHolder.GetInt(229248)) = ManifestKeyHolder.GetInt(229252)
            ' The existence check and the fetch below use the same filter. The fetch takes the row
            ' at the configured index from the repeated query.
            If RowSelector2.Select(factTable, FilterBuilder2.BuildFilter(factFilter, SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(factCells, factArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.Original)).Length > ManifestKeyHolder.GetInt(229256) Then
                Dim rowTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(364744))
                Dim rowFilter As String = ManifestDataHolder.GetString2(129004)
                Dim rowCells As Object = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                Dim rowArgs As Object() = New Object(ManifestKeyHolder.GetInt(229260) - 1) {}
                rowArgs(ManifestKeyHolder.GetInt(229264)) = ManifestKeyHolder.GetInt(229268)
                dt_fr = App.KeyConverter.ToKey(RowFieldReader.GetColumnValue(RowSelector2.Select(rowTable, FilterBuilder2.BuildFilter(rowFilter, SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(rowCells, rowArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.Original))(ManifestKeyHolder.GetInt(229272)), ManifestDataHolder.GetString2(42269)))
            End If
            ' A new dialog instance is created on every click and stored in FormRegistry. editflag
            ' must be called before SendOption and before the dialog is shown.
            FormRegistry.AddTrailFootNoteForm = New frm_AddTrailFootNote
            FormRegistry.AddTrailFootNoteForm.editflag(ManifestDataHolder.GetString2(378044), dt_fr)
            FormRegistry.AddTrailFootNoteForm.SendOption(tgv_Taxonomy.CurrentNode, BoxedValueCopier.GetValue(AppSettings.Original), "")
            Dim sdl As System.Windows.Forms.DialogResult = DialogRunner.ShowDialog(FormRegistry.AddTrailFootNoteForm)
            ' FootNoteChanged is read only after the modal dialog returns. It is then reset to the
            ' configured value so that the next dialog starts clear.
            If FootNoteChanged Then
                SetModifiedFont(tgv_Taxonomy.CurrentNode, ManifestKeyHolder.GetInt(229276))
                FootNoteChanged = ManifestKeyHolder.GetInt(229280) <> 0
            End If
            ' The fact table is reloaded even when nothing changed, so cancelled dialogs also
            ' trigger a server round trip.
            ReloadTaxonomy3()
        Catch ex As Exception
            ' Any exception in this handler, from the lookup or from the dialog, is formatted and
            ' shown to the user.
            Dim Adt_msg As DialogResult = MessageDisplayer.Show(ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the Original-period edit handler, but the lookup and the dialog both use
    ''' AppSettings.Current.
    ''' </summary>
    Private Sub OnEditFootNoteAltClick(ByVal e As Object, ByVal f As EventArgs) Handles PreviousYearToolStripMenuItem1.Click
        Try
            _currentYearText = GetParentCellValue(tgv_Taxonomy.CurrentNode)
            _previousYearText = FindAncestorKey(tgv_Taxonomy.CurrentNode)
            Dim dt_fr As String = ""
            Dim factTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(364744))
            Dim factFilter As String = ManifestDataHolder.GetString2(129004)
            Dim factCells As Object = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
            Dim factArgs As Object() = New Object(ManifestKeyHolder.GetInt(229284) - 1) {}
            factArgs(ManifestKeyHolder.GetInt(229288)) = ManifestKeyHolder.GetInt(229292)
            If RowSelector2.Select(factTable, FilterBuilder2.BuildFilter(factFilter, SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(factCells, factArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.Current)).Length > ManifestKeyHolder.GetInt(229296) Then
                Dim rowTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(364744))
                Dim rowFilter As String = ManifestDataHolder.GetString2(129004)
                Dim rowCells As Object = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                Dim rowArgs As Object() = New Object(ManifestKeyHolder.GetInt(229300) - 1) {}
                rowArgs(ManifestKeyHolder.GetInt(229304)) = ManifestKeyHolder.GetInt(229308)
                dt_fr = App.KeyConverter.ToKey(RowFieldReader.GetColumnValue(RowSelector2.Select(rowTable, FilterBuilder2.BuildFilter(rowFilter, SessionState.ToStr(ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(rowCells, rowArgs, Nothing))), ManifestDataHolder.GetString2(21329), AppSettings.Current))(ManifestKeyHolder.GetInt(229312)), ManifestDataHolder.GetString2(42269)))
            End If
            FormRegistry.AddTrailFootNoteForm = New frm_AddTrailFootNote
            FormRegistry.AddTrailFootNoteForm.editflag(ManifestDataHolder.GetString2(378044), dt_fr)
            FormRegistry.AddTrailFootNoteForm.SendOption(tgv_Taxonomy.CurrentNode, BoxedValueCopier.GetValue(AppSettings.Current), "")
            Dim sdl As System.Windows.Forms.DialogResult = DialogRunner.ShowDialog(FormRegistry.AddTrailFootNoteForm)
            If FootNoteChanged Then
                SetModifiedFont(tgv_Taxonomy.CurrentNode, ManifestKeyHolder.GetInt(229316))
                FootNoteChanged = ManifestKeyHolder.GetInt(229320) <> 0
            End If
            ReloadTaxonomy3()
        Catch ex As Exception
            Dim Adt_msg As DialogResult = MessageDisplayer.Show(ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Fetches the fact table from the server, names it, removes any existing table of that name
    ''' from ExportData and then adds the new one. The removal is needed because a DataSet throws
    ''' when a second table with the same name is added. If the fetch throws, the old table stays in
    ''' place; an exception after the removal leaves no table of that name.
    ''' </summary>
    Private Sub ReloadTaxonomy3()
        Try
            Dim ds As DataTable = _remoteServer.GetDataTableNew1(AppSettings.Connection, ManifestDataHolder.GetString2(378053), AppSettings.ConnectionStatus)
            DataTableNameSetter.Tag(ds, ManifestDataHolder.GetString2(364744))
            If TableExistenceChecker.Check(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(364744)) Then
                DataTableRemover.Remove(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(364744))
                TableCleaner.Clean(AppSettings.ExportData)
            End If
            TableAdder.Add(DataSetAccessor.GetTables(AppSettings.ExportData), ds)
            ' Clean runs again after the add, just as it does after the removal.
            TableCleaner.Clean(AppSettings.ExportData)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Add variant for the Original period. Unlike the edit handlers it skips editflag and the
    ''' fact-row lookup, so the dialog opens without a dt_fr value.
    ''' </summary>
    Private Sub OnAddFootNoteClick(ByVal e As Object, ByVal f As EventArgs) Handles CurrentYearToolStripMenuItem.Click
        Try
            FormRegistry.AddTrailFootNoteForm = New frm_AddTrailFootNote
            FormRegistry.AddTrailFootNoteForm.SendOption(tgv_Taxonomy.CurrentNode, BoxedValueCopier.GetValue(AppSettings.Original), "")
            Dim sdl As System.Windows.Forms.DialogResult = DialogRunner.ShowDialog(FormRegistry.AddTrailFootNoteForm)
            If FootNoteChanged Then
                SetModifiedFont(tgv_Taxonomy.CurrentNode, ManifestKeyHolder.GetInt(229324))
                FootNoteChanged = ManifestKeyHolder.GetInt(229328) <> 0
            End If
            ReloadTaxonomy3()
        Catch err As Exception
            Dim Adt_msg As DialogResult = MessageDisplayer.Show(ExceptionFormatter.FormatMessage(err))
        End Try
    End Sub

    ''' <summary>
    ''' Add variant for the Current period, otherwise the same as the Original-period add handler:
    ''' mark the node if FootNoteChanged is set, reset the flag, then reload.
    ''' </summary>
    Private Sub OnAddFootNoteAltClick(ByVal e As Object, ByVal f As EventArgs) Handles PreviousYearToolStripMenuItem.Click
        Try
            FormRegistry.AddTrailFootNoteForm = New frm_AddTrailFootNote
            FormRegistry.AddTrailFootNoteForm.SendOption(tgv_Taxonomy.CurrentNode, BoxedValueCopier.GetValue(AppSettings.Current), "")
            Dim sdl As System.Windows.Forms.DialogResult = DialogRunner.ShowDialog(FormRegistry.AddTrailFootNoteForm)
            If FootNoteChanged Then
                SetModifiedFont(tgv_Taxonomy.CurrentNode, ManifestKeyHolder.GetInt(229332))
                FootNoteChanged = ManifestKeyHolder.GetInt(229336) <> 0
            End If
            ReloadTaxonomy3()
        Catch err As Exception
            Dim Adt_msg As DialogResult = MessageDisplayer.Show(ExceptionFormatter.FormatMessage(err))
        End Try
    End Sub

End Class
