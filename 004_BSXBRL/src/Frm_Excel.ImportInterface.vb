' Links the taxonomy tree on the Excel form to the tables in AppSettings.ExportData, which
' TableLookup fetches by looked-up names. Some methods fill tgv_Taxonomy cells from those tables,
' and others decide which child nodes of one top-level node to expand. A background worker hands
' the tree load to the UI thread. Edits move from the selected spreadsheet value through
' SaveNodeData, SaveNodeEntry or SaveNodeRows into dt_SaveData and _sourceTable. The three edit
' handlers all finish with SaveTaxonomyData and then SyncNodeRows on the current node, so the data
' is saved before the rows are synced.
Imports System.ComponentModel
Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

#Region "Import Interface"
    ''' <summary>
    ''' Fills one cell of the node from the first matching row of a template table, or clears that
    ''' cell when no row matches. If an exception is raised before the assignment, the cell keeps
    ''' its old value and only the message is shown.
    ''' </summary>
    Private Sub LoadNodeValue(ByRef node As TreeGridNode)
        Try
            Dim templateTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12650))
            Dim filterPrefix As String = ManifestDataHolder.GetString2(219394)
            Dim nodeCells As Object = NodeAccessor.GetCells(node)
            ' The filter is a looked-up prefix, then the node's key cell as text, then a looked-up
            ' suffix. Quoting and escaping depend entirely on those two strings, so a key that
            ' breaks the filter syntax makes Select throw into the catch.
            Dim rows As DataRow() = templateTable.Select(filterPrefix & SessionState.ToStr(nodeCells(ManifestKeyHolder.GetInt(225084))) & ManifestDataHolder.GetString2(12688))
            ' Compares the row count with a looked-up threshold rather than a literal zero. The
            ' row read on the next line is also chosen by a looked-up index, so both values must
            ' stay consistent with each other.
            If rows.Length > ManifestKeyHolder.GetInt(225088) Then
                node.Cells(ManifestKeyHolder.GetInt(225092)).Value = SessionState.Clean(rows(ManifestKeyHolder.GetInt(225096))(ManifestDataHolder.GetString2(219421)))
            Else
                node.Cells(ManifestKeyHolder.GetInt(225100)).Value = ""
            End If
        Catch ex As Exception
            SessionState.ShowError(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether a child node is expanded when the combo is on index 0. The result depends on
    ''' one column of the element row whose code matches. Each returned Boolean is a looked-up
    ''' integer tested against zero, so the actual true or false values live in ManifestKeyHolder.
    ''' </summary>
    Private Function IsExpandableElement(code As Integer) As Boolean
        Try
            ' If the element table has no more rows than the looked-up threshold, the If is
            ' skipped and the function falls through to the final False. Each later test runs the
            ' same Select again instead of reusing the first result.
            If TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(20559)).Rows.Count > ManifestKeyHolder.GetInt(225104) Then
                If SessionState.Clean(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(28053) & code.ToString())(ManifestKeyHolder.GetInt(225108))(ManifestDataHolder.GetString2(157765))) = "" Then
                    Return ManifestKeyHolder.GetInt(225116) <> 0
                End If
                If TextNormalizer.Normalize(SessionState.Clean(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(28053) & code.ToString())(ManifestKeyHolder.GetInt(225120))(ManifestDataHolder.GetString2(157765)))).Contains(ManifestDataHolder.GetString2(219817)) Then
                    Return ManifestKeyHolder.GetInt(225124) <> 0
                End If
                Return ManifestKeyHolder.GetInt(225128) <> 0
            End If
        Catch ex As Exception
            ' This catch also covers a code with no matching element row, because indexing the
            ' empty Select result throws. Such codes get this looked-up result instead of an
            ' error.
            Return ManifestKeyHolder.GetInt(225132) <> 0
        End Try
        ' Reached only when the element table is at or below the threshold.
        Return False
    End Function

    ''' <summary>
    ''' Unlike IsExpandableElement, this has no Try. A missing row for the code throws back into
    ''' ApplyExpandMode, whose catch stops the whole loop and skips ShowDifferenceMessage.
    ''' </summary>
    Private Function IsExpandableSummary(code As Integer) As Boolean
        If TextNormalizer.Normalize(SessionState.Clean(TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(28053) & code.ToString())(ManifestKeyHolder.GetInt(225136))(ManifestDataHolder.GetString2(157765)))).Contains(ManifestDataHolder.GetString2(219814)) Then
            Return ManifestKeyHolder.GetInt(225140) <> 0
        Else
            Return ManifestKeyHolder.GetInt(225144) <> 0
        End If
    End Function

    ''' <summary>
    ''' Runs each time the WebCombo1 selection changes. The three recognised indexes apply different
    ''' expansion rules to the children of one top-level node of tgv_Taxonomy. For any other index
    ''' no node is touched, but ShowDifferenceMessage still runs.
    ''' </summary>
    Private Sub ApplyExpandMode(sender As Object, e As EventArgs) Handles WebCombo1.SelectedIndexChanged
        Try
            If ComboSelectedIndexReader.GetSelectedIndex(WebCombo1) = ManifestKeyHolder.GetInt(225148) Then
                For Each node As TreeGridNode In tgv_Taxonomy.Nodes(ManifestKeyHolder.GetInt(225152)).Nodes
                    TreeNodeExpander.SetNodeState(node, ManifestKeyHolder.GetInt(225156) <> 0)
                Next
            ElseIf ComboSelectedIndexReader.GetSelectedIndex(WebCombo1) = ManifestKeyHolder.GetInt(225160) Then
                For Each node As TreeGridNode In tgv_Taxonomy.Nodes(ManifestKeyHolder.GetInt(225164)).Nodes
                    Dim nodeCells As Object = NodeAccessor.GetCells(node)
                    ' The code cell goes through a Double and then CInt, which uses banker's
                    ' rounding. A cell of 2.5 gives code 2, and 3.5 gives 4.
                    If IsExpandableSummary(CInt(App.DoubleConverter.ToDouble(nodeCells(ManifestKeyHolder.GetInt(225176))))) Then
                        TreeNodeExpander.SetNodeState(node, ManifestKeyHolder.GetInt(225180) <> 0)
                    Else
                        ' Collapse is called before SetNodeState and its return value is ignored.
                        ' The node is collapsed first, and its state is then set from the
                        ' looked-up flag.
                        Dim collapsed As Boolean = node.Collapse()
                        TreeNodeExpander.SetNodeState(node, ManifestKeyHolder.GetInt(225184) <> 0)
                    End If
                Next
            ElseIf ComboSelectedIndexReader.GetSelectedIndex(WebCombo1) = 0 Then
                For Each node As TreeGridNode In tgv_Taxonomy.Nodes(ManifestKeyHolder.GetInt(225188)).Nodes
                    Dim nodeCells As Object = NodeAccessor.GetCells(node)
                    ' Uses the element rule here, whose catch turns lookup failures into a result.
                    ' The summary branch above lets the same failures escape instead.
                    If IsExpandableElement(CInt(App.DoubleConverter.ToDouble(nodeCells(ManifestKeyHolder.GetInt(225200))))) Then
                        TreeNodeExpander.SetNodeState(node, ManifestKeyHolder.GetInt(225204) <> 0)
                    Else
                        Dim collapsed As Boolean = node.Collapse()
                        TreeNodeExpander.SetNodeState(node, ManifestKeyHolder.GetInt(225208) <> 0)
                    End If
                Next
            End If
            ' Called after every recognised mode and also for unrecognised indexes. It is skipped
            ' only when an exception is raised.
            ShowDifferenceMessage()
        Catch ex As Exception
            SessionState.ShowError(ManifestDataHolder.GetString2(373420) & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses between ReloadTaxonomy and LoadTaxonomy by comparing AppSettings.ReportKind with a
    ''' looked-up string. Both loaders are sent to the form's thread because they work on controls.
    ''' </summary>
    Private Sub ImportWorkerDoWork(sender As Object, e As DoWorkEventArgs) Handles bkw_FillTree.DoWork
        If AppSettings.ReportKind = ManifestDataHolder.GetString2(75928) Then
            If Me.InvokeRequired Then
                ' From the worker thread, BeginInvoke queues the load and returns at once. DoWork
                ' therefore finishes, and the worker reports completion, before the tree is
                ' actually loaded.
                Dim asyncResult As IAsyncResult = Me.BeginInvoke(New DoProcess(AddressOf ReloadTaxonomy))
            Else
                ' Taken only when DoWork already runs on the form's thread. Invoke then runs the
                ' loader synchronously.
                Dim result As Object = Me.Invoke(New DoProcess(AddressOf ReloadTaxonomy))
            End If
        Else
            If Me.InvokeRequired Then
                Dim asyncResult As IAsyncResult = Me.BeginInvoke(New DoProcess(AddressOf LoadTaxonomy))
            Else
                Dim result As Object = Me.Invoke(New DoProcess(AddressOf LoadTaxonomy))
            End If
        End If
    End Sub

    Private Sub OnWorkerDoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork

    End Sub

    Private Sub OnWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

    End Sub
#End Region

    ''' <summary>
    ''' Refreshes the current taxonomy node. When that node has neither the marker nor a taxonomy
    ''' value, it also refreshes the other nodes whose element rows link to it.
    ''' </summary>
    Private Sub OnTaxonomyRefresh(sender As Object, e As EventArgs)
        Try
            Dim markerCells As Object = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
            Dim hasMarker As Boolean = TextNormalizer.Normalize(KeyConverter.ToKey(markerCells(ManifestKeyHolder.GetInt(225224)))).Contains(ManifestDataHolder.GetString2(158472))
            Dim valueCells As Object = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
            ' Or does not short-circuit, so GetTaxonomyValue is evaluated even when hasMarker is
            ' already True.
            If hasMarker Or StringConverter2.AsString(GetTaxonomyValue(App.StringConverter.ToText(valueCells(ManifestKeyHolder.GetInt(225236))))) <> "" Then
                RefreshTaxonomyNode(tgv_Taxonomy.CurrentNode)
            Else
                RefreshTaxonomyNode(tgv_Taxonomy.CurrentNode)
                ' Linked nodes are handled only when this cell differs from a looked-up value.
                ' Otherwise only the current node itself is refreshed.
                If StringConverter2.AsString(SessionState.ToStr(tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(225248)).Value)) <> StringConverter2.FromString(ManifestDataHolder.GetString2(373499)) Then
                    Dim elementTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(20559))
                    ' Builds the filter from two cells of the current node between looked-up
                    ' fragments. The result is every element row sharing those values, which can
                    ' include the row for the current node itself.
                    Dim linkedRows As DataRow() = elementTable.Select(ManifestDataHolder.GetString2(28257) & SessionState.ToStr(tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(225268)).Value) & ManifestDataHolder.GetString2(334207) & SessionState.ToStr(tgv_Taxonomy.CurrentNode.Cells(ManifestKeyHolder.GetInt(225280)).Value) & ManifestDataHolder.GetString2(12688))
                    For Each linkedRow As DataRow In linkedRows
                        Dim refValue As Object = App.DoubleConverter.ToDouble(linkedRow(ManifestDataHolder.GetString2(96981)))
                        Dim currentCells As Object = NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                        ' Skips the row whose reference value equals the current node's cell, so
                        ' the current node is not refreshed a second time. Both sides are Object,
                        ' so the comparison is made at run time.
                        If Not (refValue = currentCells(ManifestKeyHolder.GetInt(225300))) Then
                            Dim targetNode As TreeGridNode = FindNodeByKey(IntConverter.ToInteger(linkedRow(ManifestDataHolder.GetString2(26016))), App.StringConverter.ToText(linkedRow(ManifestDataHolder.GetString2(21113))))
                            ' FindNodeByKey can return Nothing when no tree node has that key and
                            ' text. Those rows are skipped without any error.
                            If targetNode IsNot Nothing Then
                                RefreshTaxonomyNode(targetNode)
                            End If
                        End If
                    Next
                End If
            End If
            ' Save and sync run once, after all refreshes. An exception before this point is
            ' reported, and nothing is saved.
            SaveTaxonomyData()
            SyncNodeRows(tgv_Taxonomy.CurrentNode)
        Catch ex As Exception
            SessionState.ShowError(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' All three optional values are empty, so SaveNodeData takes its auto-tag or default branch.
    ''' That branch clears the old saved rows before SaveNodeRows writes the new value.
    ''' </summary>
    Private Sub OnWriteSheetClick(sender As Object, e As EventArgs)
        SaveNodeData(tgv_Taxonomy.CurrentNode, SpreadsheetStateReader.GetSelectedValue(Spreadsheet), "", "", "")
        SaveTaxonomyData()
        SyncNodeRows(tgv_Taxonomy.CurrentNode)
    End Sub

    ''' <summary>
    ''' While Panel1 is visible, the value is saved against the node selected in SecondaryTree and
    ''' tied to the current taxonomy node. Otherwise it goes to the taxonomy node directly.
    ''' </summary>
    Private Sub OnApplyClick(sender As Object, e As EventArgs)
        If ControlStateChecker.IsVisible(Panel1) Then
            SaveNodeEntry(SecondaryTree.CurrentNode, SpreadsheetStateReader.GetSelectedValue(Spreadsheet), tgv_Taxonomy.CurrentNode, "", "", "")
        Else
            ' Calls SaveNodeRows directly, so unlike OnWriteSheetClick nothing in dt_SaveData is
            ' deleted and no rows are added to _sourceTable first.
            SaveNodeRows(tgv_Taxonomy.CurrentNode, SpreadsheetStateReader.GetSelectedValue(Spreadsheet), "", "", "")
        End If
        SaveTaxonomyData()
        SyncNodeRows(tgv_Taxonomy.CurrentNode)
    End Sub

    ''' <summary>
    ''' Replaces a node's saved data. Only the first non-empty argument among originalValue,
    ''' currentValue and otherValue is used, in that order. With none set, the chk_AutoTag state
    ''' chooses between a single-setting clear and a clear of all three settings. Each path removes
    ''' old rows and then calls SaveNodeRows, which writes the new value.
    ''' </summary>
    Private Sub SaveNodeData(node As TreeGridNode, value As Object, Optional originalValue As String = "", Optional currentValue As String = "", Optional otherValue As String = "")
        Try
            If originalValue <> "" Then
                Dim taxonomyTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130))
                Dim keyFilter As String = ManifestDataHolder.GetString2(12716)
                Dim nodeCells As Object = NodeAccessor.GetCells(node)
                Dim taxonomyRows As DataRow() = taxonomyTable.Select(keyFilter & SessionState.ToStr(nodeCells(ManifestKeyHolder.GetInt(225324))) & ManifestDataHolder.GetString2(21329) & AppSettings.Original)
                For Each taxonomyRow As DataRow In taxonomyRows
                    ' ClearCell runs only when both looked-up columns of the taxonomy row are
                    ' non-empty. The second column is the cell address passed to it.
                    If StringConverter2.AsString(SessionState.Clean(taxonomyRow(ManifestDataHolder.GetString2(218258)))) <> "" Then
                        If StringConverter2.AsString(SessionState.Clean(taxonomyRow(ManifestDataHolder.GetString2(219197)))) <> "" Then
                            ClearCell(SessionState.Clean(taxonomyRow(ManifestDataHolder.GetString2(219197))))
                        End If
                    End If
                    ' One _sourceTable row is added for each matching taxonomy row. With no match,
                    ' nothing is added, nothing is deleted, and execution goes straight to
                    ' clearing the cell and calling SaveNodeRows.
                    _sourceTable.Rows.Add("", NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(225360)), "", "", AppSettings.Original)
                    Dim savedRows As DataRow() = dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(225384))) & ManifestDataHolder.GetString2(21329) & AppSettings.Original)
                    For Each savedRow As DataRow In savedRows
                        RowDeleter.DeleteRow(savedRow)
                    Next
                    ' This save happens inside the loop. Deletions from rows handled before an
                    ' exception have already been passed to AcceptChanges, even though the catch
                    ' at the end reports the failure.
                    TableChangesAccepter.AcceptChanges(dt_SaveData)
                Next
                ' Clears the node cell before writing, and passes only originalValue to
                ' SaveNodeRows. Its Return skips the shared clearing at the end.
                node.Cells(ManifestKeyHolder.GetInt(225400)).Value = ""
                SaveNodeRows(node, value, originalValue, "", "")
                Return
            End If
            If currentValue <> "" Then
                Dim taxonomyTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130))
                Dim keyFilter As String = ManifestDataHolder.GetString2(12716)
                Dim nodeCells As Object = NodeAccessor.GetCells(node)
                Dim taxonomyRows As DataRow() = taxonomyTable.Select(keyFilter & SessionState.ToStr(nodeCells(ManifestKeyHolder.GetInt(225416))) & ManifestDataHolder.GetString2(21329) & AppSettings.Current)
                For Each taxonomyRow As DataRow In taxonomyRows
                    If StringConverter2.AsString(SessionState.Clean(taxonomyRow(ManifestDataHolder.GetString2(218258)))) <> "" Then
                        If StringConverter2.AsString(SessionState.Clean(taxonomyRow(ManifestDataHolder.GetString2(219197)))) <> "" Then
                            ClearCell(SessionState.Clean(taxonomyRow(ManifestDataHolder.GetString2(219197))))
                        End If
                    End If
                    _sourceTable.Rows.Add("", NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(225452)), "", "", AppSettings.Current)
                    Dim savedRows As DataRow() = dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(225476))) & ManifestDataHolder.GetString2(21329) & AppSettings.Current)
                    For Each savedRow As DataRow In savedRows
                        RowDeleter.DeleteRow(savedRow)
                    Next
                    TableChangesAccepter.AcceptChanges(dt_SaveData)
                Next
                node.Cells(ManifestKeyHolder.GetInt(225492)).Value = ""
                ' Same pattern as the originalValue branch, but for AppSettings.Current. Only
                ' currentValue is passed on.
                SaveNodeRows(node, value, "", currentValue, "")
                Return
            End If
            If otherValue <> "" Then
                Dim taxonomyTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130))
                Dim keyFilter As String = ManifestDataHolder.GetString2(12716)
                Dim nodeCells As Object = NodeAccessor.GetCells(node)
                Dim taxonomyRows As DataRow() = taxonomyTable.Select(keyFilter & SessionState.ToStr(nodeCells(ManifestKeyHolder.GetInt(225508))) & ManifestDataHolder.GetString2(21329) & AppSettings.ElapsedSeconds)
                For Each taxonomyRow As DataRow In taxonomyRows
                    If StringConverter2.AsString(SessionState.Clean(taxonomyRow(ManifestDataHolder.GetString2(218258)))) <> "" Then
                        If StringConverter2.AsString(SessionState.Clean(taxonomyRow(ManifestDataHolder.GetString2(219197)))) <> "" Then
                            ClearCell(SessionState.Clean(taxonomyRow(ManifestDataHolder.GetString2(219197))))
                        End If
                    End If
                    _sourceTable.Rows.Add("", NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(225544)), "", "", AppSettings.ElapsedSeconds)
                    Dim savedRows As DataRow() = dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(225568))) & ManifestDataHolder.GetString2(21329) & AppSettings.ElapsedSeconds)
                    For Each savedRow As DataRow In savedRows
                        RowDeleter.DeleteRow(savedRow)
                    Next
                    TableChangesAccepter.AcceptChanges(dt_SaveData)
                Next
                node.Cells(ManifestKeyHolder.GetInt(225584)).Value = ""
                ' Same pattern for AppSettings.ElapsedSeconds, passing only otherValue.
                SaveNodeRows(node, value, "", "", otherValue)
                Return
            End If
            ' Auto-tag clears only the AppSettings.Original entries. Its taxonomy filter uses a
            ' different middle fragment from the one used to delete saved rows.
            If CheckBoxStateReader.IsChecked(chk_AutoTag) Then
                Dim taxonomyTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130))
                Dim keyFilter As String = ManifestDataHolder.GetString2(12716)
                Dim nodeCells As Object = NodeAccessor.GetCells(node)
                Dim taxonomyRows As DataRow() = taxonomyTable.Select(keyFilter & SessionState.ToStr(nodeCells(ManifestKeyHolder.GetInt(225596))) & ManifestDataHolder.GetString2(19918) & AppSettings.Original)
                For Each taxonomyRow As DataRow In taxonomyRows
                    If StringConverter2.AsString(SessionState.Clean(taxonomyRow(ManifestDataHolder.GetString2(218258)))) <> "" Then
                        If StringConverter2.AsString(SessionState.Clean(taxonomyRow(ManifestDataHolder.GetString2(219197)))) <> "" Then
                            ClearCell(SessionState.Clean(taxonomyRow(ManifestDataHolder.GetString2(219197))))
                        End If
                    End If
                    _sourceTable.Rows.Add("", NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(225632)), "", "", AppSettings.Original)
                    Dim savedRows As DataRow() = dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(225656))) & ManifestDataHolder.GetString2(21329) & AppSettings.Original)
                    For Each savedRow As DataRow In savedRows
                        RowDeleter.DeleteRow(savedRow)
                    Next
                    TableChangesAccepter.AcceptChanges(dt_SaveData)
                Next
            Else
                Dim taxonomyTable As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130))
                Dim keyFilter As String = ManifestDataHolder.GetString2(12716)
                Dim nodeCells As Object = NodeAccessor.GetCells(node)
                ' With auto-tag off, the filter has no setting part, so every taxonomy row for the
                ' node's key matches, whatever its setting.
                Dim taxonomyRows As DataRow() = taxonomyTable.Select(keyFilter & SessionState.ToStr(nodeCells(ManifestKeyHolder.GetInt(225680))) & ManifestDataHolder.GetString2(12688))
                For Each taxonomyRow As DataRow In taxonomyRows
                    If StringConverter2.AsString(SessionState.Clean(taxonomyRow(ManifestDataHolder.GetString2(218258)))) <> "" Then
                        If StringConverter2.AsString(SessionState.Clean(taxonomyRow(ManifestDataHolder.GetString2(219197)))) <> "" Then
                            ClearCell(SessionState.Clean(taxonomyRow(ManifestDataHolder.GetString2(219197))))
                        End If
                    End If
                    ' Three _sourceTable rows are added per taxonomy row, one each for Original,
                    ' Current and ElapsedSeconds. Two matching taxonomy rows therefore add six
                    ' rows.
                    _sourceTable.Rows.Add("", NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(225716)), "", "", AppSettings.Original)
                    _sourceTable.Rows.Add("", NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(225752)), "", "", AppSettings.Current)
                    _sourceTable.Rows.Add("", NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(225788)), "", "", AppSettings.ElapsedSeconds)
                    Dim savedRows As DataRow() = dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(225812))) & ManifestDataHolder.GetString2(12688))
                    For Each savedRow As DataRow In savedRows
                        RowDeleter.DeleteRow(savedRow)
                    Next
                    TableChangesAccepter.AcceptChanges(dt_SaveData)
                Next
            End If
            ' This cell is always cleared. The two cells below are cleared only when auto-tag is
            ' off, so auto-tag keeps their values.
            node.Cells(ManifestKeyHolder.GetInt(225828)).Value = ""
            If Not CheckBoxStateReader.IsChecked(chk_AutoTag) Then
                node.Cells(ManifestKeyHolder.GetInt(225832)).Value = ""
                node.Cells(ManifestKeyHolder.GetInt(225836)).Value = ""
            End If
            ' Reached only when all three optional values are empty. No value restriction is
            ' passed on, so SaveNodeRows receives just the new value.
            SaveNodeRows(node, value, "", "", "")
        Catch ex As Exception
            SessionState.ShowError(ex.Message)
        End Try
    End Sub

End Class
