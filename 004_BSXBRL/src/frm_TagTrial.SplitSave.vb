Imports System.Data.OleDb
Imports App

Partial Public Class frm_TagTrial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the fore color from ForeColorProvider on two cells of the node, one pair at a time. It
    ''' also sets a font built from a stored family name, a decoded size and a style. OnDeleteClick
    ''' calls it once the footnote rows for the node are deleted, so the node's look is set again
    ''' from these values.
    ''' </summary>
    Private Sub ApplyNodeStyle(ByVal e As AdvancedDataGridView.TreeGridNode)
        e.Cells(EnumLookup.GetInt(359424)).Style.ForeColor = ForeColorProvider.GetForeColor()
        e.Cells(EnumLookup.GetInt(359428)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(359432), CType(EnumLookup.GetInt(359436), FontStyle))

        e.Cells(EnumLookup.GetInt(359440)).Style.ForeColor = ForeColorProvider.GetForeColor()
        e.Cells(EnumLookup.GetInt(359444)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), EnumLookup.DecodeFloat(359448), CType(EnumLookup.GetInt(359452), FontStyle))
    End Sub

    ''' <summary>
    ''' Opens the footnote dialog for the current taxonomy node. Once the dialog closes, the node is
    ''' restyled only if FootNoteRequired was set in the meantime.
    ''' </summary>
    Private Sub OnAddFootNoteClick2(sender As Object, e As EventArgs) Handles AddFootNoteToolStripMenuItem2.Click
        Dim Static_Year As Integer
        Dim Static_Peri As Integer
        Try
            Static_Year = EnumLookup.GetInt(359456)
            ' The combo text must equal one of these two literals exactly. Any other text,
            ' including an empty one, leaves before the dialog is created.
            If cmb_Year.Text = "(CY) Current Year" Then
                Static_Peri = CInt(AppSettings.Original)
                Static_Year = EnumLookup.GetInt(359464)
            ElseIf cmb_Year.Text = "(PY) Preseding Year" Then
                Static_Peri = CInt(AppSettings.Current)
                Static_Year = EnumLookup.GetInt(359472)
            Else
                Exit Sub
            End If

            ' A fresh dialog instance replaces whatever FormRegistry held. SendOption hands it the
            ' current node and mdl_year before ShowDialog blocks until the user closes it.
            FormRegistry.AddTrailFootNote2013Form = New frm_AddTrailFootNote2013
            FormRegistry.AddTrailFootNote2013Form.SendOption(tgv_Taxonomy.CurrentNode, mdl_year)

            Dim msg As System.Windows.Forms.DialogResult
            msg = FormRegistry.AddTrailFootNote2013Form.ShowDialog()

            ' FootNoteRequired is a form-level flag read only after ShowDialog returns. Its value
            ' at that moment, not the dialog result, decides whether the cell for Static_Year is
            ' restyled.
            If FootNoteRequired Then
                Call SetNodeCellBoldFont(tgv_Taxonomy.CurrentNode, Static_Year)
                ' The flag is overwritten right after use, so the next add or edit starts from the
                ' lookup value rather than from this click's state.
                FootNoteRequired = EnumLookup.GetInt(359476) <> 0
            End If
            ' ReloadDataSet runs after every dialog that got this far, whether the flag was set or
            ' not.
            Call ReloadDataSet()
        Catch ex As Exception
            ' Any failure, from the dialog or from the reload, is reported by its message text and
            ' the handler ends.
            Dim msg2 As System.Windows.Forms.DialogResult
            msg2 = MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow as the add handler. First, though, it reads the node's existing
    ''' footnote text from the Fact table and opens the dialog in edit mode with it.
    ''' </summary>
    Private Sub OnEditFootNoteClick(sender As Object, e As EventArgs) Handles EditFootNoteToolStripMenuItem2.Click
        Dim Static_Year As Integer
        Dim Static_Peri As Integer
        Dim str_edit As String
        Try
            Static_Year = EnumLookup.GetInt(359480)
            If cmb_Year.Text = "(CY) Current Year" Then
                Static_Peri = CInt(AppSettings.Original)
                Static_Year = EnumLookup.GetInt(359488)
            ElseIf cmb_Year.Text = "(PY) Preseding Year" Then
                Static_Peri = CInt(AppSettings.Current)
                Static_Year = EnumLookup.GetInt(359496)
            Else
                Exit Sub
            End If

            ' _dataSourcePath and _lastSearchText are refreshed from the current node before the
            ' dialog opens; OnDeleteClick sets them the same way.
            _dataSourcePath = GetParentNodeLabel(tgv_Taxonomy.CurrentNode)
            _lastSearchText = GetTopLevelNodeText(tgv_Taxonomy.CurrentNode)

            Dim foundRows() As DataRow
            ' The filter is a stored prefix, the value from the node's tag and a closing quote, so
            ' the tag value ends up inside a quoted filter literal.
            foundRows = MainDataSet.Tables("Fact").Select(ManifestDataHolder.GetString2(129004) & SessionState.ToStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(359508))) & "'")

            ' With no matching Fact row, indexing the empty array throws. The catch then shows the
            ' message and the dialog is never opened.
            str_edit = KeyConverter.ToKey(foundRows(EnumLookup.GetInt(359512))("FntNteDat"))

            FormRegistry.AddTrailFootNote2013Form = New frm_AddTrailFootNote2013
            ' editflag runs before SendOption and ShowDialog, handing the dialog the mode text and
            ' the stored footnote text.
            FormRegistry.AddTrailFootNote2013Form.editflag("EDIT", str_edit)
            FormRegistry.AddTrailFootNote2013Form.SendOption(tgv_Taxonomy.CurrentNode, mdl_year)

            Dim msg As System.Windows.Forms.DialogResult
            msg = FormRegistry.AddTrailFootNote2013Form.ShowDialog()

            If FootNoteRequired Then
                Call SetNodeCellBoldFont(tgv_Taxonomy.CurrentNode, Static_Year)
                FootNoteRequired = EnumLookup.GetInt(359516) <> 0
            End If
            Call ReloadDataSet()
        Catch ex As Exception
            Dim msg2 As System.Windows.Forms.DialogResult
            msg2 = MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Selects TrlBal rows by a stored filter prefix followed by Panno and returns the cleaned
    ''' value of a stored column from one of them. When no row matches, indexing the empty result
    ''' throws to the caller.
    ''' </summary>
    Private Function GetTaxonomyCode(ByVal Panno As Integer) As String
        Return SessionState.Clean(MainDataSet.Tables("TrlBal").Select(ManifestDataHolder.GetString2(46450) & Panno.ToString())(EnumLookup.GetInt(359520))(ManifestDataHolder.GetString2(28060)))
    End Function

    ''' <summary>
    ''' Splits the key on underscores. When there are enough segments, it rebuilds an Ac_Head value
    ''' from two segments counted from the end, normalized and joined with an underscore. It returns
    ''' the cleaned AcHead of a matching TrlBal row, or an empty string. If an exception is caught
    ''' before a value is assigned, the function returns Nothing, as any unassigned String function
    ''' does.
    ''' </summary>
    Private Function FindRowByKeyPath(ByVal str_Node As String) As String
        Dim StrArr() As String
        Try
            StrArr = str_Node.Split(CChar("_"))
            ' The length check keeps the two offsets from the end inside the array.
            If StrArr.Length - EnumLookup.GetInt(359536) >= EnumLookup.GetInt(359540) Then
                Dim MsdDt As DataTable = MainDataSet.Tables("TrlBal")
                Dim foundRows() As DataRow
                foundRows = MsdDt.Select("Ac_Head='" & SessionState.ToStr(TextConverter.Normalize(StrArr(StrArr.Length - EnumLookup.GetInt(359556)))) & "_" & SessionState.ToStr(TextConverter.Normalize(StrArr(StrArr.Length - EnumLookup.GetInt(359568)))) & "'")
                If foundRows.Length > EnumLookup.GetInt(359576) Then
                    FindRowByKeyPath = SessionState.Clean(foundRows(EnumLookup.GetInt(359580))("AcHead"))
                Else
                    FindRowByKeyPath = ""
                End If
            Else
                FindRowByKeyPath = ""
            End If
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Does the same lookup as GetTaxonomyCode but returns the cleaned AcHead column. It throws the
    ''' same way when no row matches Panno.
    ''' </summary>
    Private Function GetTaxonomyLabel(ByVal Panno As Integer) As String
        Return SessionState.Clean(MainDataSet.Tables("TrlBal").Select(ManifestDataHolder.GetString2(46450) & Panno.ToString())(EnumLookup.GetInt(359584))("AcHead"))
    End Function

    ''' <summary>
    ''' Deletes the footnote in the database first. The matching Fact rows are removed locally only
    ''' after the database reports enough affected rows.
    ''' </summary>
    Private Sub OnDeleteClick(sender As Object, e As EventArgs) Handles RemoveFootNoteToolStripMenuItem2.Click
        Try
            _dataSourcePath = GetParentNodeLabel(tgv_Taxonomy.CurrentNode)
            _lastSearchText = GetTopLevelNodeText(tgv_Taxonomy.CurrentNode)

            Dim factValue As String = CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(359596)))

            Dim cm As OleDbCommand
            cm = CommandFactory.CreateCommand()
            cm.CommandText = ManifestDataHolder.GetString2(378494)
            ' The fact value goes in as a parameter. The whole command, parameters included, is
            ' handed to SessionState.Msql and passed with its text to ExecuteNonQueryNew.
            cm.Parameters.AddWithValue(ManifestDataHolder.GetString2(37901), factValue)
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.DTyp_Corp, EnumLookup.GetInt(359600))
            If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, cm.CommandText, AppSettings.ConnectionStatus, SessionState.Msql(cm))) > EnumLookup.GetInt(359604) Then
                Dim foundRows() As DataRow
                foundRows = MainDataSet.Tables("Fact").Select(ManifestDataHolder.GetString2(129004) & SessionState.ToStr(TextConverter.Normalize(factValue)) & ManifestDataHolder.GetString2(235902))
                ' Iterating the array returned by Select, not the table's Rows, keeps the loop
                ' valid while Delete changes row states or removes added rows.
                For Each dr As DataRow In foundRows
                    dr.Delete()
                Next
                ' Restyling follows the local delete, so the node is restyled only when its Fact
                ' rows are gone.
                ApplyNodeStyle(tgv_Taxonomy.CurrentNode)
            Else
                ' A count at or below the threshold leaves the Fact rows and the node style
                ' untouched and only shows this message.
                Dim msgrolbck As MsgBoxResult = MsgBox("Unable to delete footnote", CType(EnumLookup.GetInt(359616), MsgBoxStyle))
            End If
        Catch ex As Exception
            Dim msg2 As System.Windows.Forms.DialogResult
            msg2 = MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the split dialog for the current tally node, after checking how many Voucher rows
    ''' share its cell value in the selected period. Every exception here is discarded without a
    ''' message.
    ''' </summary>
    Private Sub OnSplitEntryClick(sender As Object, e As EventArgs) Handles ToolStripMenuItem6.Click
        Try
            Dim Static_Peri As Integer
            Static_Peri = EnumLookup.GetInt(359620)
            If cmb_Year.Text = "(CY) Current Year" Then
                Static_Peri = CInt(AppSettings.Original)
            ElseIf cmb_Year.Text = "(PY) Preseding Year" Then
                Static_Peri = CInt(AppSettings.Current)
            Else
                Exit Sub
            End If

            ' The count of Voucher rows for the node's cleaned, normalized cell value and
            ' Static_Peri is compared with a lookup limit. A larger count stops the split with
            ' this message.
            If MainDataSet.Tables("Voucher").Select(ManifestDataHolder.GetString2(465082) & TextConverter.Normalize(SessionState.ToStr(SessionState.Clean(tgv_Tally.CurrentNode.Cells(EnumLookup.GetInt(359632)).Value))) & ManifestDataHolder.GetString2(19918) & Static_Peri.ToString()).Length > EnumLookup.GetInt(359636) Then
                Dim msg As System.Windows.Forms.DialogResult
                msg = MessageBox.Show("Can not split entry of a voucher having more than two account heads.")
                Exit Sub
            End If

            FormRegistry.SplitEntryForm = New Frm_SplitEntry
            ' Three text cells and one amount come from the current tally node. The two Nothing
            ' arguments stand where SplitTallyEntry passes its lists of child tally nodes and
            ' their taxonomy nodes.
            FormRegistry.SplitEntryForm.SendOption(CStr(tgv_Tally.CurrentNode.Cells(EnumLookup.GetInt(359640)).Value), Static_Peri,
                CStr(tgv_Tally.CurrentNode.Cells(EnumLookup.GetInt(359644)).Value), CStr(tgv_Tally.CurrentNode.Cells(EnumLookup.GetInt(359648)).Value),
                MainDataSet, DoubleConverter.ToDouble(tgv_Tally.CurrentNode.Cells(EnumLookup.GetInt(359652)).Value), tgv_Taxonomy, tgv_Tally.CurrentNode, Nothing, Nothing, EnumLookup.GetInt(359656) <> 0)

            Dim msg2 As System.Windows.Forms.DialogResult
            msg2 = FormRegistry.SplitEntryForm.ShowDialog()

            ' RefreshTrialTree runs once the modal dialog closes, whatever it returned.
            RefreshTrialTree()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Detaches from the tally tree each node found for the current node's cell value and the
    ''' selected period. Before detaching, it pushes each node's amounts and runs a server statement
    ''' for it. It then saves tag changes and runs a final statement for the current node.
    ''' </summary>
    Private Sub OnSaveClick(sender As Object, e As EventArgs)
        Dim Static_Peri As Integer
        Dim Static_Year As Integer
        Dim nodeList As ArrayList
        Dim foundRows() As DataRow
        Dim dr As DataRow
        Dim nodePath As String
        Dim tallyNode As AdvancedDataGridView.TreeGridNode
        Try
            Static_Peri = EnumLookup.GetInt(359660)
            Static_Year = EnumLookup.GetInt(359664)
            ' The year comes from the combo's SelectedText here. When neither literal matches, a
            ' stored message is shown and nothing is saved.
            If cmb_Year.SelectedText = "(CY) Current Year" Then
                Static_Peri = CInt(AppSettings.Original)
                Static_Year = EnumLookup.GetInt(359672)
            ElseIf cmb_Year.SelectedText = "(PY) Preseding Year" Then
                Static_Peri = CInt(AppSettings.Current)
                Static_Year = EnumLookup.GetInt(359680)
            Else
                Dim msg As System.Windows.Forms.DialogResult
                msg = MessageBox.Show(ManifestDataHolder.GetString2(463859))
                Exit Sub
            End If

            nodeList = New ArrayList
            foundRows = MainDataSet.Tables(ManifestDataHolder.GetString2(458708)).Select(ManifestDataHolder.GetString2(360050) & SessionState.Clean(tgv_Tally.CurrentNode.Cells(EnumLookup.GetInt(359684)).Value) & ManifestDataHolder.GetString2(465327) & Static_Peri)
            For Each dr In foundRows
                ' ht_TallyNodePath is tried first, keyed by one column; a missing key gives
                ' Nothing. Then ht_TallyNodePath_New is tried with the cleaned value of another
                ' column. BuildTallyNodes fills both maps with full index paths.
                nodePath = CStr(ht_TallyNodePath(dr(ManifestDataHolder.GetString2(218258))))
                If nodePath Is Nothing Then
                    nodePath = CStr(ht_TallyNodePath_New(SessionState.Clean(dr(ManifestDataHolder.GetString2(458796)))))
                End If
                ' The path and the row's key together locate the tree node. Whatever comes back,
                ' Nothing included, is added to nodeList.
                tallyNode = FindTallyNodeByPath(nodePath, CStr(dr(ManifestDataHolder.GetString2(218258))))
                nodeList.Add(tallyNode)
            Next

            If nodeList.Count > EnumLookup.GetInt(359696) Then
                ' Amounts are propagated and the statement is run for every node before any node
                ' is detached in the next loop. Each node is therefore still in the tree while it
                ' is processed.
                For Each node As AdvancedDataGridView.TreeGridNode In nodeList
                    PropagateNodeAmounts(node, Static_Peri, Static_Year)
                    Dim rowsUpdated As Integer = CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, ManifestDataHolder.GetString2(465380) & KeyConverter.ToKey(node.Tag(EnumLookup.GetInt(359708))), AppSettings.ConnectionStatus, Nothing))
                Next

                For Each node As AdvancedDataGridView.TreeGridNode In nodeList
                    If node IsNot Nothing Then
                        ' A top-level node has no Parent, so it has to be removed from
                        ' tgv_Tally.Nodes itself.
                        If node.Parent IsNot Nothing Then
                            node.Parent.Nodes.Remove(node)
                        Else
                            tgv_Tally.Nodes.Remove(node)
                        End If
                        ' Each detached node's cell value and Static_Peri are recorded as a new
                        ' row of _tallyTable2.
                        _tallyTable2.Rows.Add(SessionState.ToStr(node.Cells(EnumLookup.GetInt(359720)).Value), Static_Peri)
                    End If
                Next

                ' SaveTagChanges runs only after every node has been detached and recorded. The
                ' final statement then uses the current tally node's cleaned cell value inside
                ' quotes.
                SaveTagChanges()
                Dim rowsCleared As Integer = CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, ManifestDataHolder.GetString2(465449) & SessionState.ToStr(SessionState.Clean(tgv_Tally.CurrentNode.Cells(EnumLookup.GetInt(359728)).Value)) & "'", AppSettings.ConnectionStatus, Nothing))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Starts from the current taxonomy node's tag and the selected period. It collects the tally
    ''' nodes that share a group with that node's vouchers, along with those vouchers' values. It
    ''' then recalculates the node, saves tag changes, rebuilds the branch and refreshes the node's
    ''' icons.
    ''' </summary>
    Private Sub RebuildTagTree(sender As Object, e As EventArgs)
        Dim Static_Peri As Integer
        Dim valueList, nodeList As ArrayList
        Dim voucherRows() As DataRow
        Dim voucherRow, tallyRow As DataRow
        Dim tallyRows() As DataRow
        Dim childRow As DataRow
        Dim nodePath As String
        Dim tallyNode As AdvancedDataGridView.TreeGridNode
        Dim valueRows() As DataRow
        Dim valueRow As DataRow
        Dim refreshList As ArrayList
        Try
            Static_Peri = EnumLookup.GetInt(359732)
            If cmb_Year.Text = "(CY) Current Year" Then
                Static_Peri = CInt(AppSettings.Original)
            ElseIf cmb_Year.Text = "(PY) Preseding Year" Then
                Static_Peri = CInt(AppSettings.Current)
            Else
                Dim msg As System.Windows.Forms.DialogResult
                msg = MessageBox.Show(ManifestDataHolder.GetString2(463859))
                Exit Sub
            End If

            valueList = New ArrayList
            nodeList = New ArrayList
            ' Voucher rows are selected by a stored prefix, the value from the taxonomy node's
            ' tag, a second stored part and Static_Peri.
            voucherRows = MainDataSet.Tables("Voucher").Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(359752))) & ManifestDataHolder.GetString2(218233) & Static_Peri)
            For Each voucherRow In voucherRows
                If StringConverter2.AsString(SessionState.Clean(voucherRow(ManifestDataHolder.GetString2(218258)))) <> "" Then
                    ' The same filter runs twice, first to see that rows exist and then to take
                    ' one of them.
                    If MainDataSet.Tables(ManifestDataHolder.GetString2(458708)).Select(ManifestDataHolder.GetString2(382739) & StringConverter2.AsString(SessionState.Clean(SessionState.ToStr(voucherRow(ManifestDataHolder.GetString2(218258))))) & ManifestDataHolder.GetString2(465327) & Static_Peri).Length > EnumLookup.GetInt(359764) Then
                        tallyRow = MainDataSet.Tables(ManifestDataHolder.GetString2(458708)).Select(ManifestDataHolder.GetString2(382739) & StringConverter2.AsString(SessionState.Clean(SessionState.ToStr(voucherRow(ManifestDataHolder.GetString2(218258))))) & ManifestDataHolder.GetString2(465327) & Static_Peri)(EnumLookup.GetInt(359768))
                        ' A value from that row's other column selects all rows of its group in
                        ' the same table and period.
                        tallyRows = MainDataSet.Tables(ManifestDataHolder.GetString2(458708)).Select(ManifestDataHolder.GetString2(360050) & StringConverter2.AsString(SessionState.Clean(SessionState.ToStr(tallyRow(ManifestDataHolder.GetString2(128399))))) & ManifestDataHolder.GetString2(465327) & Static_Peri)
                        For Each childRow In tallyRows
                            nodePath = CStr(ht_TallyNodePath(childRow(ManifestDataHolder.GetString2(218258))))
                            If nodePath Is Nothing Then
                                nodePath = CStr(ht_TallyNodePath_New(SessionState.Clean(childRow(ManifestDataHolder.GetString2(458796)))))
                            End If
                            ' A row whose path is empty in both maps adds nothing to either list.
                            If StringConverter2.AsString(SessionState.Clean(nodePath)) <> "" Then
                                tallyNode = FindTallyNodeByPath(nodePath, CStr(childRow(ManifestDataHolder.GetString2(218258))))
                                nodeList.Add(tallyNode)
                                ' Every Voucher row for the resolved key and period adds one value
                                ' to valueList.
                                valueRows = MainDataSet.Tables("Voucher").Select(ManifestDataHolder.GetString2(458949) & SessionState.ToStr(childRow(ManifestDataHolder.GetString2(218258))) & ManifestDataHolder.GetString2(218233) & Static_Peri)
                                For Each valueRow In valueRows
                                    valueList.Add(valueRow(ManifestDataHolder.GetString2(135666)))
                                Next
                            End If
                        Next
                    End If
                End If
            Next

            ' The inner Try keeps a failure in the refresh steps apart from the collection above.
            ' Both catches discard the exception.
            Try
                refreshList = New ArrayList
                ' Either outcome of the suffix check fills the current node's amounts and queues
                ' it for an icon refresh.
                If StringConverter2.AsString(GetNodeSuffix(CStr(tgv_Taxonomy.CurrentNode.Tag(EnumLookup.GetInt(359804))))) <> "" Then
                    FillNodeAmounts(tgv_Taxonomy.CurrentNode)
                    refreshList.Add(tgv_Taxonomy.CurrentNode)
                Else
                    FillNodeAmounts(tgv_Taxonomy.CurrentNode)
                    refreshList.Add(tgv_Taxonomy.CurrentNode)
                End If
                ' Tag changes are saved first, then the branch is rebuilt with Nothing, and only
                ' then are icons refreshed for the queued nodes.
                SaveTagChanges()
                RebuildNodeBranch(Nothing)
                For Each refreshNode As AdvancedDataGridView.TreeGridNode In refreshList
                    RefreshNodeIcons(refreshNode)
                Next
            Catch ex2 As Exception
            End Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reports whether a stored table has rows for code in the selected period; BuildTallyNodes
    ''' uses it to decide whether to build a node's children. With no year chosen, the function
    ''' exits before any assignment and so returns False.
    ''' </summary>
    Private Function HasTallyEntries(ByVal code As String) As Boolean
        Dim Static_Peri As Integer = EnumLookup.GetInt(359812)
        If cmb_Year.Text = "(CY) Current Year" Then
            Static_Peri = CInt(AppSettings.Original)
            Dim otherPeri As Integer = CInt(AppSettings.Current)
            Dim colIndex As Integer = tgv_Taxonomy.Columns(ManifestDataHolder.GetString2(458331)).Index
        ElseIf cmb_Year.Text = "(PY) Preseding Year" Then
            Static_Peri = CInt(AppSettings.Current)
            Dim otherPeri As Integer = CInt(AppSettings.Original)
            Dim colIndex As Integer = tgv_Taxonomy.Columns(ManifestDataHolder.GetString2(458342)).Index
        Else
            Exit Function
        End If

        ' The row count is compared with a lookup threshold, and the result is returned through
        ' two lookup values turned into Booleans.
        If MainDataSet.Tables(ManifestDataHolder.GetString2(458708)).Select(ManifestDataHolder.GetString2(360050) & SessionState.ToStr(code) & ManifestDataHolder.GetString2(465562) & Static_Peri).Length > EnumLookup.GetInt(359824) Then
            HasTallyEntries = EnumLookup.GetInt(359828) <> 0
        Else
            HasTallyEntries = EnumLookup.GetInt(359832) <> 0
        End If
    End Function

    ''' <summary>
    ''' Runs one statement built from _currentNodeKey, which is used twice. On success it reloads a
    ''' stored table into MainDataSet and shows a message. The two fields are cleared after the Try,
    ''' so they are emptied on success, failure and exception alike.
    ''' </summary>
    Private Sub SaveTaxonomyRecord()
        Try
            _accessCommand = CommandFactory.CreateCommand()
            With _accessCommand
                .CommandText = ManifestDataHolder.GetString2(465615) & SessionState.ToStr(_currentNodeKey) & ManifestDataHolder.GetString2(465716) & SessionState.ToStr(_currentNodeKey) & "'"
            End With
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.DTyp_Corp, EnumLookup.GetInt(359860))
            ' VB Or evaluates both sides, so the status comparison runs even when the row count
            ' already passes. Either side being true counts as success.
            If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, _accessCommand.CommandText, AppSettings.ConnectionStatus, Nothing)) > EnumLookup.GetInt(359864) Or (TextNumberParser.GetValue(StringConverter2.AsString(AppSettings.ConnectionStatus)) = EnumLookup.GetConstant(359868)) = (EnumLookup.GetInt(359876) <> 0) Then
                ' _accessAdapter is rebuilt with the same stored query text that GetDataSet uses
                ' next.
                _accessAdapter = New OleDbDataAdapter(ManifestDataHolder.GetString2(359377), _accessConnection)
                ' The table is cleared first, so the refill starts from no rows.
                MainDataSet.Tables(ManifestDataHolder.GetString2(359358)).Clear()
                _remoteServer.GetDataSet(AppSettings.Connection, ManifestDataHolder.GetString2(359377), AppSettings.ConnectionStatus, MainDataSet, ManifestDataHolder.GetString2(359358))
                Dim msg As System.Windows.Forms.DialogResult
                msg = MessageBox.Show(ManifestDataHolder.GetString2(465747))
            End If
        Catch ex As Exception
            ' Any exception shows a stored message rather than the exception's own text.
            Dim msg2 As System.Windows.Forms.DialogResult
            msg2 = MessageBox.Show(ManifestDataHolder.GetString2(465772))
        End Try
        _currentNodeKey = ""
        _lastErrorMessage = ""
    End Sub

    ''' <summary>
    ''' Works like SaveTaxonomyRecord, with three differences. The statement embeds both
    ''' _currentNodeKey and _lastErrorMessage, success depends on the row count alone, and a count
    ''' at or below the threshold shows its own message.
    ''' </summary>
    Private Sub SaveTallyRecord()
        Try
            _accessCommand = CommandFactory.CreateCommand()
            With _accessCommand
                .CommandText = ManifestDataHolder.GetString2(359233) & SessionState.ToStr(_currentNodeKey) & ManifestDataHolder.GetString2(57649) & SessionState.ToStr(_lastErrorMessage) & ManifestDataHolder.GetString2(286016)
            End With
            _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.SourcePath, AppPaths2.DTyp_Corp, EnumLookup.GetInt(359904))
            If CInt(_remoteServer.ExecuteNonQueryNew(AppSettings.Connection, _accessCommand.CommandText, AppSettings.ConnectionStatus, Nothing)) > EnumLookup.GetInt(359908) Then
                _accessAdapter = New OleDbDataAdapter(ManifestDataHolder.GetString2(359377), _accessConnection)
                MainDataSet.Tables(ManifestDataHolder.GetString2(359358)).Clear()
                _remoteServer.GetDataSet(AppSettings.Connection, ManifestDataHolder.GetString2(359377), AppSettings.ConnectionStatus, MainDataSet, ManifestDataHolder.GetString2(359358))
                Dim msg As System.Windows.Forms.DialogResult
                msg = MessageBox.Show(ManifestDataHolder.GetString2(359456))
            Else
                Dim msg As System.Windows.Forms.DialogResult
                msg = MessageBox.Show(ManifestDataHolder.GetString2(465817))
            End If
        Catch ex As Exception
            Dim msg2 As System.Windows.Forms.DialogResult
            msg2 = MessageBox.Show(ManifestDataHolder.GetString2(359534))
        End Try
        ' Both fields are emptied whatever happened above, so each call needs them set again
        ' beforehand.
        _currentNodeKey = ""
        _lastErrorMessage = ""
    End Sub

    ''' <summary>
    ''' Checks whether a stored table has any row matching code in the two places the filter names
    ''' it.
    ''' </summary>
    Private Function IsTrialCodeUsed(ByVal code As String) As Boolean
        If MainDataSet.Tables(ManifestDataHolder.GetString2(359358)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(code) & ManifestDataHolder.GetString2(465716) & SessionState.ToStr(code) & "'").Length > EnumLookup.GetInt(359936) Then
            IsTrialCodeUsed = EnumLookup.GetInt(359940) <> 0
        Else
            IsTrialCodeUsed = EnumLookup.GetInt(359944) <> 0
        End If
    End Function

    ''' <summary>
    ''' Gathers every child of the current tally node. For each child with a Voucher row in the
    ''' selected period, it also gathers the taxonomy node of that voucher's value. It then opens
    ''' the split dialog with both lists. This method has no outer Try, so an exception outside the
    ''' inner one reaches its caller.
    ''' </summary>
    Private Sub SplitTallyEntry(sender As Object, e As EventArgs)
        Dim Static_Peri As Integer = EnumLookup.GetInt(359948)
        If cmb_Year.Text = "(CY) Current Year" Then
            Static_Peri = CInt(AppSettings.Original)
        ElseIf cmb_Year.Text = "(PY) Preseding Year" Then
            Static_Peri = CInt(AppSettings.Current)
        Else
            Exit Sub
        End If

        FormRegistry.SplitEntryForm = New Frm_SplitEntry
        Dim tallyNodes As ArrayList = New ArrayList
        Dim taxonomyNodes As ArrayList = New ArrayList
        For Each childNode As AdvancedDataGridView.TreeGridNode In tgv_Tally.CurrentNode.Nodes
            tallyNodes.Add(childNode)
            Dim taxonomyNode As AdvancedDataGridView.TreeGridNode
            ' The child's cell value is concatenated into the filter as it stands, followed by a
            ' stored part and Static_Peri.
            Dim voucherRows() As DataRow = MainDataSet.Tables("Voucher").Select(ManifestDataHolder.GetString2(382739) & childNode.Cells(EnumLookup.GetInt(359960)).Value & ManifestDataHolder.GetString2(21329) & Static_Peri)
            For Each voucherRow As DataRow In voucherRows
                ' A missing TrlBal row or a failed conversion records Nothing for that child
                ' instead of ending the loop.
                Try
                    Dim trialRow As DataRow = MainDataSet.Tables("TrlBal").Select(ManifestDataHolder.GetString2(359714) & SessionState.ToStr(voucherRow(ManifestDataHolder.GetString2(135666))) & "'")(EnumLookup.GetInt(359968))
                    taxonomyNode = FindTaxonomyNode(CDbl(trialRow(ManifestDataHolder.GetString2(26016))), CStr(trialRow(ManifestDataHolder.GetString2(21113))))
                Catch ex As Exception
                    taxonomyNode = Nothing
                End Try
                taxonomyNodes.Add(taxonomyNode)
                ' Exit For keeps only the first Voucher row of each child.
                Exit For
            Next
        Next

        ' Passes the same three text cells and amount as OnSplitEntryClick, now with the two
        ' gathered lists.
        FormRegistry.SplitEntryForm.SendOption(CStr(tgv_Tally.CurrentNode.Cells(EnumLookup.GetInt(359972)).Value), Static_Peri,
            CStr(tgv_Tally.CurrentNode.Cells(EnumLookup.GetInt(359976)).Value), CStr(tgv_Tally.CurrentNode.Cells(EnumLookup.GetInt(359980)).Value),
            MainDataSet, DoubleConverter.ToDouble(tgv_Tally.CurrentNode.Cells(EnumLookup.GetInt(359984)).Value), tgv_Taxonomy, tgv_Tally.CurrentNode, tallyNodes, taxonomyNodes, EnumLookup.GetInt(359988) <> 0)

        Dim msg As System.Windows.Forms.DialogResult
        msg = FormRegistry.SplitEntryForm.ShowDialog()

        ' After the dialog closes, the trial tree is refreshed, then refilled, and then the
        ' taxonomy tree is rebuilt with a lookup flag.
        RefreshTrialTree()
        FillTrialTree()
        RebuildTaxonomyTree(EnumLookup.GetInt(359992) <> 0)
    End Sub

End Class
