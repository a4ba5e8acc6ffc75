' Builds the right-click menu for the taxonomy tree grid and handles a few related actions on the
' form. UpdateContextMenuState reads cells of the current node and of a root node by late-bound
' index lookups. When those two values match, it sets each menu item's visibility from looked-up
' flags and from queries on the export tables in App.AppSettings.ExportData, then shows
' ContextMenuStrip1. ClearNodeData uses the same export data together with _sourceTable and
' dt_SaveData. The timer tick and cell-selection handlers both store a cell value of the current
' node in _maxLevel, so _maxLevel follows whichever node was current when either of them last ran.
Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' All of the menu logic sits inside one Try with an empty Catch. If any lookup fails, the
    ''' method stops at that point: items changed before the failure keep their new visibility, and
    ''' the menu is not shown.
    ''' </summary>
    Private Sub UpdateContextMenuState()
        Try
            ' When no node is current, nothing is changed and no menu appears.
            If tgv_Taxonomy.CurrentNode IsNot Nothing Then
                Dim currentCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                ' Every cell read in this file uses the same pattern. An argument array is sized
                ' from a looked-up count, one slot is set to a looked-up index, and InvokeGet
                ' reads the node's cells with those arguments.
                Dim currentArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(232252) - 1) {}
                currentArgs(App.ManifestKeyHolder.GetInt(232256)) = App.ManifestKeyHolder.GetInt(232260)
                Dim currentKey As Object = App.LateIndexReader.InvokeGet(currentCells, currentArgs, Nothing)
                ' The root value comes from tgv_Taxonomy.Nodes at a looked-up index. If Nodes
                ' holds fewer entries, the read throws and the empty Catch ends the method
                ' silently.
                Dim rootCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.Nodes(App.ManifestKeyHolder.GetInt(232264)))
                Dim rootArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(232268) - 1) {}
                rootArgs(App.ManifestKeyHolder.GetInt(232272)) = App.ManifestKeyHolder.GetInt(232276)

                ' The rest of the method runs only when RangeEquality finds the current node's
                ' value equal to the root node's value, using a looked-up flag as its third
                ' argument. Otherwise no item changes and the menu stays hidden.
                If App.RangeEquality.AreEqual(currentKey, App.LateIndexReader.InvokeGet(rootCells, rootArgs, Nothing), App.ManifestKeyHolder.GetInt(232280) <> 0) Then
                    ' The prior-previous-year item depends only on whether the configured
                    ' ColumnCount differs from a looked-up value.
                    If App.AppSettings.ColumnCount <> App.ManifestKeyHolder.GetInt(232284) Then
                        App.MenuItemStateSetter.SetVisible(PriorPreviousYearToolStripMenuItem, App.ManifestKeyHolder.GetInt(232288) <> 0)
                    Else
                        App.MenuItemStateSetter.SetVisible(PriorPreviousYearToolStripMenuItem, App.ManifestKeyHolder.GetInt(232292) <> 0)
                    End If

                    ' ChangeSign visibility depends on whether the color taken from the current
                    ' node's default cell style matches the default color built by
                    ' NodeStyleColorProvider.
                    If App.DefaultColorMatcher.Matches(App.StyleColorReader.ToValue(App.DefaultCellStyleReader.GetDefaultCellStyle(tgv_Taxonomy.CurrentNode)), App.NodeStyleColorProvider.CreateDefault()) Then
                        App.MenuItemStateSetter.SetVisible(ChangeSignToolStripMenuItem, App.ManifestKeyHolder.GetInt(232296) <> 0)
                    Else
                        App.MenuItemStateSetter.SetVisible(ChangeSignToolStripMenuItem, App.ManifestKeyHolder.GetInt(232300) <> 0)
                    End If

                    ' This gives three outcomes for the two note-number items: no dependent rows,
                    ' dependent rows with linked rows, or dependent rows without linked rows. Each
                    ' outcome has its own pair of flags.
                    If HasDependentRows(tgv_Taxonomy.CurrentNode) Then
                        If HasLinkedRows(tgv_Taxonomy.CurrentNode) Then
                            App.MenuItemStateSetter.SetVisible(RemoveNoteNoToolStripMenuItem, App.ManifestKeyHolder.GetInt(232304) <> 0)
                            App.MenuItemStateSetter.SetVisible(AddNoteNoToolStripMenuItem, App.ManifestKeyHolder.GetInt(232308) <> 0)
                        Else
                            App.MenuItemStateSetter.SetVisible(RemoveNoteNoToolStripMenuItem, App.ManifestKeyHolder.GetInt(232312) <> 0)
                            App.MenuItemStateSetter.SetVisible(AddNoteNoToolStripMenuItem, App.ManifestKeyHolder.GetInt(232316) <> 0)
                        End If
                    Else
                        App.MenuItemStateSetter.SetVisible(RemoveNoteNoToolStripMenuItem, App.ManifestKeyHolder.GetInt(232320) <> 0)
                        App.MenuItemStateSetter.SetVisible(AddNoteNoToolStripMenuItem, App.ManifestKeyHolder.GetInt(232324) <> 0)
                    End If

                    ' The footnote add/edit items and the two year items are set every time
                    ' without a condition. The year items go through BackupMenuSetter instead of
                    ' MenuItemStateSetter.
                    App.MenuItemStateSetter.SetVisible(AddFootNoteToolStripMenuItem, App.ManifestKeyHolder.GetInt(232328) <> 0)
                    App.MenuItemStateSetter.SetVisible(EditFootNoteToolStripMenuItem, App.ManifestKeyHolder.GetInt(232332) <> 0)
                    App.BackupMenuSetter.SetVisible(CurrentYearToolStripMenuItem1, App.ManifestKeyHolder.GetInt(232336) <> 0)
                    App.BackupMenuSetter.SetVisible(PreviousYearToolStripMenuItem1, App.ManifestKeyHolder.GetInt(232340) <> 0)

                    ' Selects rows of a named export table whose footnote column equals the
                    ' current node's cell value.
                    Dim dt As DataTable = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(364744))
                    Dim footnoteColumn As String = App.ManifestDataHolder.GetString2(129004)
                    Dim nodeCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                    Dim nodeArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(232344) - 1) {}
                    nodeArgs(App.ManifestKeyHolder.GetInt(232348)) = App.ManifestKeyHolder.GetInt(232352)
                    ' If more rows match than the looked-up threshold, the first RemoveFootNote
                    ' flag applies. A count equal to or below the threshold takes the second flag.
                    If App.RowSelector2.Select(dt, App.FilterBuilder3.BuildFilter(footnoteColumn, App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(nodeCells, nodeArgs, Nothing))), App.ManifestDataHolder.GetString2(12688))).Length > App.ManifestKeyHolder.GetInt(232356) Then
                        App.MenuItemStateSetter.SetVisible(RemoveFootNoteToolStripMenuItem, App.ManifestKeyHolder.GetInt(232360) <> 0)
                    Else
                        App.MenuItemStateSetter.SetVisible(RemoveFootNoteToolStripMenuItem, App.ManifestKeyHolder.GetInt(232364) <> 0)
                    End If

                    ' ClassifyNode's result picks the flags for the go-to-note and go-to-parent
                    ' items. The cases are 0, one looked-up value, or either of two other
                    ' looked-up values. Any other result leaves both items as an earlier menu
                    ' opening set them.
                    Dim nodeKind As Integer = ClassifyNode(tgv_Taxonomy.CurrentNode)
                    If nodeKind = 0 Then
                        App.MenuItemStateSetter.SetVisible(GoToNoteToolStripMenuItem, App.ManifestKeyHolder.GetInt(232368) <> 0)
                        App.MenuItemStateSetter.SetVisible(GoToParentToolStripMenuItem, App.ManifestKeyHolder.GetInt(232372) <> 0)
                    ElseIf nodeKind = App.ManifestKeyHolder.GetInt(232376) Then
                        App.MenuItemStateSetter.SetVisible(GoToNoteToolStripMenuItem, App.ManifestKeyHolder.GetInt(232380) <> 0)
                        App.MenuItemStateSetter.SetVisible(GoToParentToolStripMenuItem, App.ManifestKeyHolder.GetInt(232384) <> 0)
                    ElseIf nodeKind = App.ManifestKeyHolder.GetInt(232388) Or nodeKind = App.ManifestKeyHolder.GetInt(232392) Then
                        App.MenuItemStateSetter.SetVisible(GoToNoteToolStripMenuItem, App.ManifestKeyHolder.GetInt(232396) <> 0)
                        App.MenuItemStateSetter.SetVisible(GoToParentToolStripMenuItem, App.ManifestKeyHolder.GetInt(232400) <> 0)
                    End If
                    ' These three navigation items are reset here. The checks below may set
                    ' GoToTable or GoToNotes again, and the later call decides.
                    App.MenuItemStateSetter.SetVisible(ViewDetailsToolStripMenuItem, App.ManifestKeyHolder.GetInt(232404) <> 0)
                    App.MenuItemStateSetter.SetVisible(GoToTableToolStripMenuItem, App.ManifestKeyHolder.GetInt(232408) <> 0)
                    App.MenuItemStateSetter.SetVisible(GoToNotesToolStripMenuItem, App.ManifestKeyHolder.GetInt(232412) <> 0)

                    Dim tableCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                    Dim tableArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(232416) - 1) {}
                    tableArgs(App.ManifestKeyHolder.GetInt(232420)) = App.ManifestKeyHolder.GetInt(232424)
                    ' isTable is true when the converted key of one cell contains a looked-up
                    ' substring.
                    Dim isTable As Boolean = App.StringMatcher.Contains(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(tableCells, tableArgs, Nothing)), App.ManifestDataHolder.GetString2(75870))
                    Dim otherTableCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                    Dim otherTableArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(232428) - 1) {}
                    otherTableArgs(App.ManifestKeyHolder.GetInt(232432)) = App.ManifestKeyHolder.GetInt(232436)
                    ' VB's Or evaluates both operands. The second cell is therefore read and
                    ' tested even when isTable is already true, and a failure in that read ends
                    ' the method before the menu is shown.
                    If isTable Or App.StringMatcher.Contains(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(otherTableCells, otherTableArgs, Nothing)), App.ManifestDataHolder.GetString2(218134)) Then
                        App.MenuItemStateSetter.SetVisible(GoToTableToolStripMenuItem, App.ManifestKeyHolder.GetInt(232440) <> 0)
                    Else
                        ' Only reached when neither table test matched. GoToNotes changes only
                        ' when a third cell contains its substring; otherwise it keeps the value
                        ' set above.
                        Dim notesCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
                        Dim notesArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(232444) - 1) {}
                        notesArgs(App.ManifestKeyHolder.GetInt(232448)) = App.ManifestKeyHolder.GetInt(232452)
                        If App.StringMatcher.Contains(App.KeyConverter.ToKey(App.LateIndexReader.InvokeGet(notesCells, notesArgs, Nothing)), App.ManifestDataHolder.GetString2(218000)) Then
                            App.MenuItemStateSetter.SetVisible(GoToNotesToolStripMenuItem, App.ManifestKeyHolder.GetInt(232456) <> 0)
                        End If
                    End If

                    ' Both note-number items are set in either branch after the dependent-row
                    ' checks, so this encoding comparison decides their state when the menu
                    ' appears. The Or evaluates both CompareString calls.
                    If App.StringComparer.CompareString(App.AppSettings.Encoding, App.ManifestDataHolder.GetString2(21567), App.ManifestKeyHolder.GetInt(232460) <> 0) = App.ManifestKeyHolder.GetInt(232464) Or App.StringComparer.CompareString(App.AppSettings.Encoding, App.ManifestDataHolder.GetString2(21578), App.ManifestKeyHolder.GetInt(232468) <> 0) = App.ManifestKeyHolder.GetInt(232472) Then
                        App.MenuItemStateSetter.SetVisible(AddNoteNoToolStripMenuItem, App.ManifestKeyHolder.GetInt(232476) <> 0)
                        App.MenuItemStateSetter.SetVisible(RemoveNoteNoToolStripMenuItem, App.ManifestKeyHolder.GetInt(232480) <> 0)
                    Else
                        App.MenuItemStateSetter.SetVisible(AddNoteNoToolStripMenuItem, App.ManifestKeyHolder.GetInt(232484) <> 0)
                        App.MenuItemStateSetter.SetVisible(RemoveNoteNoToolStripMenuItem, App.ManifestKeyHolder.GetInt(232488) <> 0)
                    End If

                    ' The menu is placed using _contextMenuX and _columnIndex, which this method
                    ' reads but does not set.
                    App.ContextMenuShower.Show(ContextMenuStrip1, tgv_Taxonomy, _contextMenuX, _columnIndex)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Filters a named export table on one column equal to code. It returns one looked-up flag when
    ''' more rows match than a looked-up threshold and another flag otherwise. Any exception, such
    ''' as a missing table or a bad filter, returns a third looked-up flag.
    ''' </summary>
    Private Function HasNoteForCode(ByVal code As String) As Boolean

        Try
            If App.RowSelector2.Select(App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(20559)), App.FilterBuilder3.BuildFilter(App.ManifestDataHolder.GetString2(27712), App.SessionState.ToStr(code), App.ManifestDataHolder.GetString2(382197))).Length > App.ManifestKeyHolder.GetInt(232492) Then
                Return App.ManifestKeyHolder.GetInt(232496) <> 0
            Else

                Return App.ManifestKeyHolder.GetInt(232500) <> 0
            End If
        Catch ex As Exception
            Return App.ManifestKeyHolder.GetInt(232504) <> 0
        End Try

    End Function
    ''' <summary>
    ''' Sets RefreshTimer.Enabled from a looked-up flag before anything else. It then expands the
    ''' current node's details and refreshes _maxLevel. With no Try here, an exception from these
    ''' steps escapes the Tick handler.
    ''' </summary>
    Private Sub OnRefreshTimerTick(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshTimer.Tick
        App.TimerEnabler.SetEnabled(RefreshTimer, App.ManifestKeyHolder.GetInt(232508) <> 0)
        ExpandNodeDetails(tgv_Taxonomy.CurrentNode)
        Dim nodeCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
        Dim nodeArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(232512) - 1) {}
        nodeArgs(App.ManifestKeyHolder.GetInt(232516)) = App.ManifestKeyHolder.GetInt(232520)
        ' IntConverter turns the late-bound cell value into the integer kept in _maxLevel.
        _maxLevel = App.IntConverter.ToInteger(App.LateIndexReader.InvokeGet(nodeCells, nodeArgs, Nothing))
    End Sub

    ''' <summary>
    ''' There is no Handles clause, so this runs only if attached elsewhere. It does the same
    ''' _maxLevel refresh as the timer tick, without expanding the node.
    ''' </summary>
    Private Sub OnCellSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        Dim nodeCells As Object = App.NodeAccessor.GetCells(tgv_Taxonomy.CurrentNode)
        Dim nodeArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(232524) - 1) {}
        nodeArgs(App.ManifestKeyHolder.GetInt(232528)) = App.ManifestKeyHolder.GetInt(232532)
        _maxLevel = App.IntConverter.ToInteger(App.LateIndexReader.InvokeGet(nodeCells, nodeArgs, Nothing))
    End Sub
    ''' <summary>
    ''' Clears a node's stored data. For each export row whose prefix column matches the node's
    ''' value, it may clear a linked cell, appends three rows to _sourceTable, and deletes and saves
    ''' the node's rows in dt_SaveData. Exceptions are shown to the user, and rows added before a
    ''' failure remain.
    ''' </summary>
    Private Sub ClearNodeData(dg As AdvancedDataGridView.TreeGridNode)
        Try
            ' Takes the export rows whose prefix column equals the node's cell value, compared
            ' through a row filter. If no rows match, the loop is skipped and only the three cell
            ' clears at the end run.
            Dim dt As DataTable = App.TableLookup.GetTable(App.DataSetAccessor.GetTables(App.AppSettings.ExportData), App.ManifestDataHolder.GetString2(12130))
            Dim prefixColumn As String = App.ManifestDataHolder.GetString2(12716)
            Dim nodeCells As Object = App.NodeAccessor.GetCells(dg)
            Dim nodeArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(232536) - 1) {}
            nodeArgs(App.ManifestKeyHolder.GetInt(232540)) = App.ManifestKeyHolder.GetInt(232544)
            Dim dtmain As DataRow() = App.RowSelector2.Select(dt, App.FilterBuilder3.BuildFilter(prefixColumn, App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(nodeCells, nodeArgs, Nothing))), App.ManifestDataHolder.GetString2(12688)))

            For Each dr As DataRow In dtmain
                ' ClearCell runs only when both columns of the export row are non-empty after
                ' Clean. CompareString returns nonzero when the text differs from "". The second
                ' column's cleaned value is what gets passed.
                If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(218258))))), "", App.ManifestKeyHolder.GetInt(232552) <> 0) <> 0 Then
                    If App.StringComparer.CompareString(App.StringConverter2.AsString(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(219197))))), "", App.ManifestKeyHolder.GetInt(232556) <> 0) <> 0 Then
                        ClearCell(App.SessionState.Clean(App.ValueUnwrapper.GetObject(App.RowFieldReader.GetColumnValue(dr, App.ManifestDataHolder.GetString2(219197)))))
                    End If
                End If

                ' Each matching export row appends three rows to _sourceTable. Each new row holds
                ' the node's cell value at a looked-up slot, empty strings in the other slots, and
                ' one format from settings. For example, two matching export rows add six rows.
                Dim rowBS As DataRow
                Dim bsRows As DataRowCollection = App.RowCollectionProvider.GetRows(_sourceTable)
                Dim bsValues As Object() = New Object(App.ManifestKeyHolder.GetInt(232560) - 1) {}
                bsValues(App.ManifestKeyHolder.GetInt(232564)) = ""
                Dim bsIndex As Integer = App.ManifestKeyHolder.GetInt(232568)
                Dim bsCells As Object = App.NodeAccessor.GetCells(dg)
                Dim bsArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(232572) - 1) {}
                bsArgs(App.ManifestKeyHolder.GetInt(232576)) = App.ManifestKeyHolder.GetInt(232580)
                bsValues(bsIndex) = App.LateIndexReader.InvokeGet(bsCells, bsArgs, Nothing)
                bsValues(App.ManifestKeyHolder.GetInt(232584)) = ""
                bsValues(App.ManifestKeyHolder.GetInt(232588)) = ""
                ' The first appended row carries the default date format, the second the default
                ' number format, and the third the default currency format.
                bsValues(App.ManifestKeyHolder.GetInt(232592)) = App.AppSettings.DefaultDateFormat
                rowBS = App.RowAdder.AddRow(bsRows, bsValues)

                Dim rowPL As DataRow
                Dim plRows As DataRowCollection = App.RowCollectionProvider.GetRows(_sourceTable)
                Dim plValues As Object() = New Object(App.ManifestKeyHolder.GetInt(232596) - 1) {}
                plValues(App.ManifestKeyHolder.GetInt(232600)) = ""
                Dim plIndex As Integer = App.ManifestKeyHolder.GetInt(232604)
                Dim plCells As Object = App.NodeAccessor.GetCells(dg)
                Dim plArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(232608) - 1) {}
                plArgs(App.ManifestKeyHolder.GetInt(232612)) = App.ManifestKeyHolder.GetInt(232616)
                plValues(plIndex) = App.LateIndexReader.InvokeGet(plCells, plArgs, Nothing)
                plValues(App.ManifestKeyHolder.GetInt(232620)) = ""
                plValues(App.ManifestKeyHolder.GetInt(232624)) = ""
                plValues(App.ManifestKeyHolder.GetInt(232628)) = App.AppSettings.DefaultNumberFormat
                rowPL = App.RowAdder.AddRow(plRows, plValues)

                Dim rowCF As DataRow
                Dim cfRows As DataRowCollection = App.RowCollectionProvider.GetRows(_sourceTable)
                Dim cfValues As Object() = New Object(App.ManifestKeyHolder.GetInt(232632) - 1) {}
                cfValues(App.ManifestKeyHolder.GetInt(232636)) = ""
                Dim cfIndex As Integer = App.ManifestKeyHolder.GetInt(232640)
                Dim cfCells As Object = App.NodeAccessor.GetCells(dg)
                Dim cfArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(232644) - 1) {}
                cfArgs(App.ManifestKeyHolder.GetInt(232648)) = App.ManifestKeyHolder.GetInt(232652)
                cfValues(cfIndex) = App.LateIndexReader.InvokeGet(cfCells, cfArgs, Nothing)
                cfValues(App.ManifestKeyHolder.GetInt(232656)) = ""
                cfValues(App.ManifestKeyHolder.GetInt(232660)) = ""
                cfValues(App.ManifestKeyHolder.GetInt(232664)) = App.AppSettings.DefaultCurrencyFormat
                rowCF = App.RowAdder.AddRow(cfRows, cfValues)

                ' This runs inside the loop, once per export row. It deletes the dt_SaveData rows
                ' whose prefix column matches the node's value and then saves.
                Dim saveTable As DataTable = dt_SaveData
                Dim saveColumn As String = App.ManifestDataHolder.GetString2(12716)
                Dim saveCells As Object = App.NodeAccessor.GetCells(dg)
                Dim saveArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(232668) - 1) {}
                saveArgs(App.ManifestKeyHolder.GetInt(232672)) = App.ManifestKeyHolder.GetInt(232676)
                ' The filter value is the same node cell on every pass. After the first
                ' AcceptChanges the deleted rows are gone, so later passes usually find nothing to
                ' delete.
                For Each dr1 As DataRow In App.RowSelector2.Select(saveTable, App.FilterBuilder3.BuildFilter(saveColumn, App.SessionState.ToStr(App.ValueUnwrapper.GetObject(App.LateIndexReader.InvokeGet(saveCells, saveArgs, Nothing))), App.ManifestDataHolder.GetString2(12688)))
                    App.RowDeleter.DeleteRow(dr1)
                Next
                ' In ADO.NET, AcceptChanges permanently removes rows marked as deleted and commits
                ' the rows still in the table.
                App.TableChangesAccepter.AcceptChanges(dt_SaveData)

            Next

            ' After the loop, three cells of the node at looked-up indices are set to empty
            ' strings. An exception earlier in the method skips these clears.
            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(dg.Cells, App.ManifestKeyHolder.GetInt(232692)), "")
            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(dg.Cells, App.ManifestKeyHolder.GetInt(232696)), "")
            App.CellWriter.SetValue(App.CellCollectionAccessor.GetCell(dg.Cells, App.ManifestKeyHolder.GetInt(232700)), "")

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps a single Frm_worddoc in FormRegistry. A new one is created, given two looked-up
    ''' options through sendoption, and shown modally only when none exists or the stored one is
    ''' disposed. If a live form already exists, only its visibility is read and nothing is shown.
    ''' </summary>
    Private Sub OpenWordDocForm(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_listsofdoc.Click

        If App.FormRegistry.WorddocForm Is Nothing Then
            App.FormRegistry.WorddocForm = New Frm_worddoc
            App.FormRegistry.WorddocForm.sendoption(App.ManifestKeyHolder.GetInt(232704), App.ManifestKeyHolder.GetInt(232708))

            Dim r As DialogResult = App.DialogRunner.ShowDialog(App.FormRegistry.WorddocForm)
        Else
            If App.FormOpenChecker.IsDisposed(App.FormRegistry.WorddocForm) Then
                App.FormRegistry.WorddocForm = New Frm_worddoc
                App.FormRegistry.WorddocForm.sendoption(App.ManifestKeyHolder.GetInt(232712), App.ManifestKeyHolder.GetInt(232716))
                Dim r As DialogResult = App.DialogRunner.ShowDialog(App.FormRegistry.WorddocForm)
            Else
                Dim isShown As Boolean = App.ControlFocuser.IsVisible(App.FormRegistry.WorddocForm)
            End If

        End If


    End Sub
    ''' <summary>
    ''' Any error from LoadDataSetFromServer is shown in a message, and a failed reload leaves the
    ''' current data.
    ''' </summary>
    Private Sub OnSafeRefreshClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            LoadDataSetFromServer()
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Delegate Sub ProcessCallback()
    Public Delegate Sub DoProcess()

End Class
