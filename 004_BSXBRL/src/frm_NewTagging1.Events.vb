' Handles the tagging form's events: saving edited HTML into the account tree and the store,
' searching and focusing nodes, expanding branches, and building a printable HTML-style report.
' The form's shared state is _dataSet, which holds the tables queried with Select filters, and
' _rowIdTable, which maps each node id to its current grid row index. Expanding or collapsing a
' node rebuilds _rowIdTable, because row indices shift as rows appear and vanish. FocusNode
' depends on that map. The report is built by OnPrintClick, BuildReportText and
' HasReportableChildren, all appending to the shared _reportBuilder.
Imports BSXBRL
Imports System.Data.OleDb
Imports System.Text
Imports AdvancedDataGridView
Imports RemoteClass
Imports WebControlCS
Imports App

    Partial Public Class frm_NewTagging1

        ''' <summary>
        ''' Reads the row at _selectedRowIndex to decide what to save but writes most values to
        ''' CurrentNode, so it assumes the current node is that selected row.
        ''' </summary>
        Private Sub OnSaveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Save.Click
            Try
                ' A row whose looked-up cell contains the marker string is left untouched and
                ' nothing is saved.
                If CStr(AccountTree.Rows(_selectedRowIndex).Cells(EnumLookup.GetInt(308640)).Value).Contains(ManifestDataHolder.GetString2(297260)) Then
                    Return
                End If

                ' Saving needs editor HTML and a non-empty key cell on the selected row; otherwise
                ' the Else branch clears a cell instead.
                If HtmlEditorControl1.BodyHtml IsNot Nothing And StringConverter2.AsString(CStr(AccountTree.Rows(_selectedRowIndex).Cells(EnumLookup.GetInt(308644)).Value)) <> "" Then

                    ' The HTML is cleaned by SessionState.Clean before validation, so
                    ' ValidateEntry judges the cleaned text rather than the raw editor body.
                    If ValidateEntry(SessionState.Clean(HtmlEditorControl1.BodyHtml)) Then

                        ' Rows whose normalized type cell matches the looked-up key have their
                        ' HTML rewritten node by node through HtmlReader/HtmlWriter before it is
                        ' stored; other rows store BodyHtml as it is.
                        If StringConverter2.AsString(TextNormalizer.Normalize(CStr(AccountTree.Rows(_selectedRowIndex).Cells(EnumLookup.GetInt(308656)).Value))) = StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(424990))) Then
                            Dim rdr As HtmlReader
                            Dim writer As HtmlWriter
                            Try
                                rdr = New HtmlReader(HtmlEditorControl1.HtmlAdapter)
                                Dim readResult As Boolean = rdr.Read()
                                Dim swriter As New StringBuilder
                                writer = New HtmlWriter(swriter)
                                ' The writer's filtering is switched on or off by a looked-up flag
                                ' before any node is written.
                                writer.FilterOutput = EnumLookup.GetInt(308664) <> 0
                                ' A failure partway through is passed on, so partial text in
                                ' swriter is never stored.
                                Try
                                    While Not rdr.EOF
                                        ' Each WriteNode call advances the reader, so the loop
                                        ' ends when the reader reaches EOF; the second argument is
                                        ' another looked-up flag.
                                        writer.WriteNode(rdr, EnumLookup.GetInt(308668) <> 0)
                                    End While
                                Catch ex As Exception
                                    Throw
                                End Try
                                If swriter IsNot Nothing Then
                                    AccountTree.CurrentNode.Cells(EnumLookup.GetInt(308672)).Value = swriter.ToString()
                                End If
                                rdr = Nothing
                                writer = Nothing
                            Catch ex As Exception
                                rdr = Nothing
                                writer = Nothing
                                Throw
                            End Try

                            ' Clearing the document and body before reloading from a node cell
                            ' makes the editor show the stored, rewritten HTML rather than what
                            ' was typed.
                            HtmlEditorControl1.DocumentText = ""
                            HtmlEditorControl1.BodyHtml = ""
                            HtmlEditorControl1.BodyHtml = CStr(AccountTree.CurrentNode.Cells(EnumLookup.GetInt(308676)).Value)

                            ' The node id is taken as text through Val and CLng, so a non-numeric
                            ' id cell yields 0 instead of raising an error.
                            SaveNodeValue(CLng(Val(CStr(NodeAccessor.GetCells(AccountTree.CurrentNode)(EnumLookup.GetInt(308688))))),
                                          CStr(AccountTree.CurrentNode.Cells(EnumLookup.GetInt(308692)).Value),
                                          CStr(AccountTree.CurrentNode.Cells(EnumLookup.GetInt(308696)).Value), "")

                        ElseIf StringConverter2.AsString(TextNormalizer.Normalize(CStr(AccountTree.Rows(_selectedRowIndex).Cells(EnumLookup.GetInt(308700)).Value))) <> StringConverter2.AsString(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(424990))) Then
                            AccountTree.Rows(_selectedRowIndex).Cells(EnumLookup.GetInt(308708)).Value = HtmlEditorControl1.BodyHtml
                            SaveNodeValue(CLng(Val(CStr(NodeAccessor.GetCells(AccountTree.CurrentNode)(EnumLookup.GetInt(308720))))),
                                          CStr(AccountTree.CurrentNode.Cells(EnumLookup.GetInt(308724)).Value),
                                          CStr(AccountTree.CurrentNode.Cells(EnumLookup.GetInt(308728)).Value), "")
                        End If

                        ' After a successful save the selection index is reset and the Save button
                        ' and its label get looked-up visibility, ending the edit until a row is
                        ' picked again.
                        _selectedRowIndex = EnumLookup.GetInt(308732)
                        Me.btn_Save.Visible = EnumLookup.GetInt(308736) <> 0
                        Me.Label2.Visible = EnumLookup.GetInt(308740) <> 0
                    End If
                Else
                    AccountTree.Rows(_selectedRowIndex).Cells(EnumLookup.GetInt(308744)).Value = ""
                End If

            Catch ex As Exception
                ' Any failure in the save path, including one passed on from the HTML rewrite,
                ' ends here with one fixed message box, so the caller never sees the exception.
                Dim result As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(426305), ManifestDataHolder.GetString2(49885), CType(EnumLookup.GetInt(308748), MessageBoxButtons), CType(EnumLookup.GetInt(308752), MessageBoxIcon))
            End Try

        End Sub

        Private Sub OnLayoutChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        End Sub

        Private Sub OnNodeExpanded(ByVal sender As Object, ByVal e As ExpandedEventArgs) Handles AccountTree.NodeExpanded
            ' Expanding adds rows below the node and shifts later indices, so the id-to-row map is
            ' rebuilt before anything else reads it.
            CaptureRowNodes()

            ' The node id is parsed with Val, so it is a Double and is concatenated as a number
            ' into the Select filter below.
            Dim CustID As Double = Val(CStr(NodeAccessor.GetCells(e.Node)(EnumLookup.GetInt(308764))))

            ' When enough rows in the looked-up table match this id, the node is not opened in the
            ' grid. It is collapsed again and edited in a separate frm_FillTouple window, which
            ' shares this form's MDI parent.
            If _dataSet.Tables(ManifestDataHolder.GetString2(44861)).Select(ManifestDataHolder.GetString2(28053) & CustID & ManifestDataHolder.GetString2(424949)).Length > EnumLookup.GetInt(308768) Then
                e.Node.Collapse()

                _fillForm = New frm_FillTouple
                _fillForm.SetFormFromID(CStr(e.Node.Cells(EnumLookup.GetInt(308772)).Value), NodeAccessor.GetCells(e.Node)(EnumLookup.GetInt(308784)))
                _fillForm.MdiParent = Me.MdiParent
                _fillForm.Show()
            End If

        End Sub

        ''' <summary>
        ''' Rebuilds _rowIdTable from scratch, mapping the Val of each row's id cell (a Double) to
        ''' its row index. FocusNode looks ids up with Val as well, so both sides use Double keys
        ''' and boxed lookups match.
        ''' </summary>
        Private Sub CaptureRowNodes()
            _rowIdTable = New Hashtable

            For Each r As DataGridViewRow In AccountTree.Rows
                Try
                    ' Hashtable.Add throws on a repeated id, and the empty Catch skips it, so the
                    ' first row carrying an id wins. A row whose node or cell cannot be read is
                    ' skipped the same way.
                    _rowIdTable.Add(Val(NodeAccessor.GetCells(AccountTree.GetNodeForRow(r))(EnumLookup.GetInt(308796))), r.Index)
                Catch ex As Exception
                End Try
            Next

        End Sub

        Private Sub OnSearchKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles WebTextBox1.KeyDown
            Try
                ' The search dialog opens only when the tree has more nodes than a looked-up
                ' threshold.
                If AccountTree.Nodes.Count > EnumLookup.GetInt(308800) Then
                    Dim it As New Frm_NewSelectNode
                    it.SendOption(_dataSet, AccountTree.Nodes(EnumLookup.GetInt(308804)), ManifestDataHolder.GetString2(76296), AccountTree)
                    ' Places the dialog to the right of the left split panel, level with the
                    ' search box, so it appears over the box the user typed into.
                    it.Location = New Point(SplitContainer1.Panel1.Width + WebTextBox1.Location.X, WebTextBox1.Location.Y)
                    ' The virtual key code is turned into search text. Letter keys arrive as uppercase
                    ' letters and digit keys, including the numeric keypad, as digits, while other
                    ' keys produce no text.
                    it.txt_Search.Text = KeyToSearchText(e.KeyCode)

                    ' The dialog is modal and disposed right after it closes; focus then returns
                    ' to the tree so keyboard navigation continues there.
                    Dim res As DialogResult = it.ShowDialog()
                    it.Dispose()
                    AccountTree.Focus()
                End If
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Keypad digits are converted by offset. Keys.NumPad7 is 103 and NumPad0 is 96, giving 7,
        ''' and 48 + 7 = 55, which is "7". Letters, top-row digits and Space already have key codes
        ''' equal to their character codes (Keys.A is 65 and becomes "A", Keys.D5 is 53 and becomes
        ''' "5", Keys.Space is 32 and becomes " "). Any other key returns an empty string.
        ''' </summary>
        Private Function KeyToSearchText(ByVal key As Keys) As String
            If key >= Keys.NumPad0 AndAlso key <= Keys.NumPad9 Then
                Return ChrW(AscW("0"c) + (CInt(key) - CInt(Keys.NumPad0))).ToString()
            End If
            If (key >= Keys.A AndAlso key <= Keys.Z) OrElse (key >= Keys.D0 AndAlso key <= Keys.D9) OrElse key = Keys.Space Then
                Return ChrW(CInt(key)).ToString()
            End If
            Return ""
        End Function

        Private Sub OnSearchClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Search.Click
            Try
                If AccountTree.Nodes.Count > EnumLookup.GetInt(308808) Then
                    Dim it As New Frm_NewSelectNode
                    it.SendOption(_dataSet, AccountTree.Nodes(EnumLookup.GetInt(308812)), ManifestDataHolder.GetString2(76296), AccountTree)
                    ' Opens the same selection dialog as typing in the search box, offset down by
                    ' a looked-up amount, but starts with no search text.
                    it.Location = New Point(SplitContainer1.Panel1.Width + WebTextBox1.Location.X, WebTextBox1.Location.Y + EnumLookup.GetInt(308816))
                    Dim res As DialogResult = it.ShowDialog()
                    AccountTree.Focus()
                End If
            Catch ex As Exception
            End Try
        End Sub

        Private Sub OnWebTextEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebTextBox1.Enter
            ' The box holds a prompt while unfocused; entering it clears the prompt and switches
            ' to the normal text color.
            WebTextBox1.Text = ""
            WebTextBox1.ForeColor = ForeColorProvider.GetForeColor()
        End Sub

        Private Sub OnWebTextLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebTextBox1.Leave
            ' Leaving always restores the prompt text and its faded color, so anything typed into
            ' the box is dropped when focus moves away.
            WebTextBox1.Text = ManifestDataHolder.GetString2(217678)
            WebTextBox1.ForeColor = BlankColorProvider.GetColor()
        End Sub

        Private Sub OnNodeCollapsed(ByVal sender As Object, ByVal e As CollapsedEventArgs) Handles AccountTree.NodeCollapsed
            ' Collapsing removes rows and shifts the indices of later rows, so the map is rebuilt
            ' just as on expand.
            CaptureRowNodes()
        End Sub

        ''' <summary>
        ''' Brings the node with the given id into view and selects it, expanding collapsed
        ''' ancestors first. Any failure is swallowed, so an unknown id leaves the selection
        ''' unchanged.
        ''' </summary>
        Public Sub FocusNode(ByVal Id As Integer)
            Dim MapID As Integer = Id
            Dim QualNames As New ArrayList

            Try
                Dim r As Integer
                Do
                    r = CInt(Val(_rowIdTable(Val(MapID))))
                    ' The walk continues while the row lookup yields the sentinel value and MapID
                    ' has not reached the stop id. The ids passed along the way are the ancestors
                    ' whose rows are not yet in the grid.
                    If Not (r = EnumLookup.GetInt(308820) And (MapID = EnumLookup.GetInt(308824)) = False) Then
                        Exit Do
                    End If

                    QualNames.Add(MapID)
                    ' Moves to the parent id by selecting the id's row in a dataset table and
                    ' reading its parent column; Val turns a missing or blank parent into 0.
                    MapID = CInt(Val(_dataSet.Tables(EnumLookup.GetInt(308832)).Select(ManifestDataHolder.GetString2(46450) & MapID.ToString())(EnumLookup.GetInt(308836)).Item(ManifestDataHolder.GetString2(46484))))
                Loop

                Dim node As TreeGridNode
                If QualNames.Count > EnumLookup.GetInt(308840) Then
                    ' Row r now belongs to the nearest ancestor already shown, so expanding it
                    ' makes the next level of recorded ancestors appear.
                    AccountTree.GetNodeForRow(AccountTree.Rows(r)).Expand()

                    ' Walks the recorded ids using looked-up start, end and step values, expanding
                    ' each in turn toward the target.
                    For i As Integer = QualNames.Count - EnumLookup.GetInt(308844) To EnumLookup.GetInt(308852) Step EnumLookup.GetInt(308848)
                        ' The map is read again after each Expand because OnNodeExpanded rebuilds
                        ' _rowIdTable when a node opens, and the new rows only then have indices.
                        r = CInt(Val(_rowIdTable(Val(QualNames(i)))))
                        AccountTree.GetNodeForRow(AccountTree.Rows(r)).Expand()
                    Next
                End If

                r = CInt(Val(_rowIdTable(Val(Id))))
                node = AccountTree.GetNodeForRow(AccountTree.Rows(r))
                AccountTree.CurrentCell = node.Cells(EnumLookup.GetInt(308856))
                node.Selected = EnumLookup.GetInt(308860) <> 0
                ' The focused node is kept in _tempNode for use elsewhere in the form, and the
                ' grid scrolls so its row is the first one shown.
                _tempNode = node
                AccountTree.FirstDisplayedScrollingRowIndex = r
            Catch ex As Exception
            End Try

        End Sub

        Private Sub OnPrintClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Btn_Print.Click
            Try
                ' A fresh builder is created for each print, because BuildReportText appends to
                ' this shared field rather than returning text.
                _reportBuilder = New StringBuilder
                _reportBuilder.AppendLine(ManifestDataHolder.GetString2(426350))
                _reportBuilder.AppendLine(ManifestDataHolder.GetString2(426806))
                ' The header fields all come from a single row, chosen by a looked-up index, of
                ' the same dataset table; a missing table or row ends up in the Catch as a
                ' message.
                _reportBuilder.AppendLine(ManifestDataHolder.GetString2(426938) & CStr(_dataSet.Tables(ManifestDataHolder.GetString2(58217)).Rows(EnumLookup.GetInt(308864)).Item(ManifestDataHolder.GetString2(115968))) & ManifestDataHolder.GetString2(426945))
                _reportBuilder.AppendLine(ManifestDataHolder.GetString2(426954))
                _reportBuilder.AppendLine(CStr(_dataSet.Tables(ManifestDataHolder.GetString2(58217)).Rows(EnumLookup.GetInt(308868)).Item(ManifestDataHolder.GetString2(91640))))
                _reportBuilder.AppendLine(ManifestDataHolder.GetString2(426973) & CStr(_dataSet.Tables(ManifestDataHolder.GetString2(58217)).Rows(EnumLookup.GetInt(308872)).Item(ManifestDataHolder.GetString2(87969))))
                _reportBuilder.AppendLine(ManifestDataHolder.GetString2(426973) & CStr(_dataSet.Tables(ManifestDataHolder.GetString2(58217)).Rows(EnumLookup.GetInt(308876)).Item(ManifestDataHolder.GetString2(87995))))
                _reportBuilder.AppendLine(ManifestDataHolder.GetString2(426988) & CStr(_dataSet.Tables(ManifestDataHolder.GetString2(58217)).Rows(EnumLookup.GetInt(308880)).Item(ManifestDataHolder.GetString2(88006))) & ManifestDataHolder.GetString2(43345))
                _reportBuilder.AppendLine(ManifestDataHolder.GetString2(427003) & CStr(_dataSet.Tables(ManifestDataHolder.GetString2(58217)).Rows(EnumLookup.GetInt(308884)).Item(ManifestDataHolder.GetString2(102106))))
                _reportBuilder.AppendLine(ManifestDataHolder.GetString2(427030))
                _reportBuilder.AppendLine(ManifestDataHolder.GetString2(427071))
                _reportBuilder.AppendLine(ManifestDataHolder.GetString2(427235))
                _reportBuilder.AppendLine(ManifestDataHolder.GetString2(427411) & CStr(AccountTree.Nodes(EnumLookup.GetInt(308888)).Cells(EnumLookup.GetInt(308892)).Value) & ManifestDataHolder.GetString2(81480))

                ' Appends the body of the report for every branch under the chosen root node; its
                ' return value is not used.
                BuildReportText(AccountTree.Nodes(EnumLookup.GetInt(308896)))

                _reportBuilder.AppendLine(ManifestDataHolder.GetString2(427619))

                Dim form_column As New frm_ShowReport
                ' The finished text is handed to a new non-modal frm_ShowReport window, so several
                ' reports can stay open at once.
                form_column.ShowReport(_reportBuilder.ToString())
                form_column.Show()

            Catch ex As Exception
                Dim result As DialogResult = MessageBox.Show(ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Walks the tree depth-first. For each node that has reportable content it writes an
        ''' optional heading, then one entry per qualifying child. It then recurses into the node
        ''' itself, so every descendant is handled as a child exactly once, at the level of its own
        ''' parent.
        ''' </summary>
        Private Function BuildReportText(ByVal n As TreeGridNode) As String
            Dim node As New TreeGridNode
            Dim orderValue As Double

            Try
                For Each node In n.Nodes

                    If HasReportableChildren(node) Then
                        ' A heading for the node is written only when its parent's looked-up cell
                        ' equals a particular string.
                        If CStr(NodeAccessor.GetCells(node.Parent)(EnumLookup.GetInt(308912))) = ManifestDataHolder.GetString2(12221) Then
                            _reportBuilder.Append(ManifestDataHolder.GetString2(427682) & node.Cells(EnumLookup.GetInt(308920)).Value & ManifestDataHolder.GetString2(81480))
                        End If

                        For Each child_node As TreeGridNode In node.Nodes
                            If HasReportableChildren(child_node) Then
                                orderValue = Val(CStr(NodeAccessor.GetCells(child_node)(EnumLookup.GetInt(308932))))

                                ' A child is reported only if few enough rows in the looked-up
                                ' table match its id, and likewise for its parent's id. This uses
                                ' the same threshold filter that ExpandAllNodes applies before
                                ' expanding.
                                If _dataSet.Tables(ManifestDataHolder.GetString2(44861)).Select(ManifestDataHolder.GetString2(28053) & orderValue & ManifestDataHolder.GetString2(427960)).Length <= EnumLookup.GetInt(308936) Then

                                    If _dataSet.Tables(ManifestDataHolder.GetString2(44861)).Select(ManifestDataHolder.GetString2(230623) & CStr(NodeAccessor.GetCells(child_node.Parent)(EnumLookup.GetInt(308948))) & ManifestDataHolder.GetString2(427960)).Length <= EnumLookup.GetInt(308952) Then

                                        ' There are three entry formats: a child whose normalized
                                        ' type equals a given string, a child that has children of
                                        ' its own, and a leaf with a non-empty cleaned value. A
                                        ' leaf whose cleaned value is empty writes nothing.
                                        If StringConverter2.AsString(TextNormalizer.Normalize(CStr(child_node.Cells(EnumLookup.GetInt(308956)).Value))) = ManifestDataHolder.GetString2(425755) Then
                                            ' The indent equals a looked-up factor times
                                            ' child_node.Level, so it grows in proportion to
                                            ' depth: a node two levels deeper gets twice the
                                            ' indent step.
                                            _reportBuilder.AppendLine(ManifestDataHolder.GetString2(428003) & (EnumLookup.GetInt(308964) * child_node.Level) & ManifestDataHolder.GetString2(428128))
                                            _reportBuilder.Append(ManifestDataHolder.GetString2(428133) & child_node.Cells(EnumLookup.GetInt(308976)).Value & ManifestDataHolder.GetString2(428140))

                                            If StringConverter2.AsString(SessionState.Clean(child_node.Cells(EnumLookup.GetInt(308980)).Value)) <> "" Then
                                                _reportBuilder.AppendLine(ManifestDataHolder.GetString2(428169) & SessionState.Clean(child_node.Cells(EnumLookup.GetInt(308988)).Value) & ManifestDataHolder.GetString2(428303))
                                            End If

                                        ElseIf child_node.HasChildren Then
                                            _reportBuilder.AppendLine(ManifestDataHolder.GetString2(428336) & (EnumLookup.GetInt(308992) * child_node.Level) & ManifestDataHolder.GetString2(428128))
                                            _reportBuilder.Append(ManifestDataHolder.GetString2(428133) & child_node.Cells(EnumLookup.GetInt(309004)).Value & ManifestDataHolder.GetString2(428466))

                                            If StringConverter2.AsString(SessionState.Clean(child_node.Cells(EnumLookup.GetInt(309008)).Value)) = "" Then
                                                ' When the cleaned cell is empty, a looked-up
                                                ' placeholder string is written in its place.
                                                _reportBuilder.Append(ManifestDataHolder.GetString2(428485) & IIf(StringConverter2.AsString(SessionState.Clean(child_node.Cells(EnumLookup.GetInt(309016)).Value)) = "", ManifestDataHolder.GetString2(4539), SessionState.Clean(child_node.Cells(EnumLookup.GetInt(309028)).Value)) & ManifestDataHolder.GetString2(81480))
                                            Else
                                                _reportBuilder.Append(ManifestDataHolder.GetString2(428536) & IIf(StringConverter2.AsString(SessionState.Clean(child_node.Cells(EnumLookup.GetInt(309032)).Value)) = "", ManifestDataHolder.GetString2(4539), SessionState.Clean(child_node.Cells(EnumLookup.GetInt(309044)).Value)) & ManifestDataHolder.GetString2(81480))
                                            End If

                                        ElseIf StringConverter2.AsString(SessionState.Clean(child_node.Cells(EnumLookup.GetInt(309048)).Value)) <> "" Then
                                            _reportBuilder.AppendLine(ManifestDataHolder.GetString2(428690) & (EnumLookup.GetInt(309056) * child_node.Level) & ManifestDataHolder.GetString2(428128))
                                            _reportBuilder.Append(child_node.Cells(EnumLookup.GetInt(309068)).Value & ManifestDataHolder.GetString2(428820))
                                            _reportBuilder.AppendLine(ManifestDataHolder.GetString2(428919) & SessionState.Clean(child_node.Cells(EnumLookup.GetInt(309072)).Value) & ManifestDataHolder.GetString2(81480))
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If

                    BuildReportText(node)
                Next
            Catch ex As Exception
                ' Errors are passed up unchanged, so OnPrintClick reports them and no partial
                ' report window is opened.
                Throw
            End Try

            Return Nothing
        End Function

        ''' <summary>
        ''' Decides whether a node, or anything below it, has rows in the looked-up table for its
        ''' id. Each branch returns a looked-up flag.
        ''' </summary>
        Private Function HasReportableChildren(ByVal n As TreeGridNode) As Boolean
            If Not n.HasChildren Then

                If _dataSet.Tables(ManifestDataHolder.GetString2(411377)).Select(ManifestDataHolder.GetString2(43199) & CStr(NodeAccessor.GetCells(n)(EnumLookup.GetInt(309084)))).Length > EnumLookup.GetInt(309088) Then
                    Return EnumLookup.GetInt(309092) <> 0
                Else
                    Return EnumLookup.GetInt(309096) <> 0
                End If

            Else

                ' A parent that has rows of its own is settled at once; otherwise its children are
                ' checked depth-first.
                If _dataSet.Tables(ManifestDataHolder.GetString2(411377)).Select(ManifestDataHolder.GetString2(43199) & CStr(NodeAccessor.GetCells(n)(EnumLookup.GetInt(309108)))).Length > EnumLookup.GetInt(309112) Then
                    Return EnumLookup.GetInt(309116) <> 0
                Else
                    ' The scan stops at the first leaf with matching rows or the first nested
                    ' parent that passes the same recursive test, so deep trees are walked only as
                    ' far as needed.
                    For Each node As TreeGridNode In n.Nodes

                        If Not node.HasChildren Then
                            If _dataSet.Tables(ManifestDataHolder.GetString2(411377)).Select(ManifestDataHolder.GetString2(43199) & CStr(NodeAccessor.GetCells(node)(EnumLookup.GetInt(309128)))).Length > EnumLookup.GetInt(309132) Then
                                Return EnumLookup.GetInt(309136) <> 0
                            End If
                        ElseIf HasReportableChildren(node) Then
                            Return EnumLookup.GetInt(309140) <> 0
                        End If

                    Next
                    Return EnumLookup.GetInt(309144) <> 0
                End If
            End If

        End Function

        ''' <summary>
        ''' Reconnects to the remote server using the shared connection string with the company id
        ''' and a looked-up suffix added. It then reloads one dataset table, which
        ''' HasReportableChildren and the report queries read. Failures are shown as a message
        ''' rather than raised.
        ''' </summary>
        Public Sub Refreshdata(Optional ByVal con As OleDbConnection = Nothing)
            Try
                _remoteServer.InitialiseConn(AppSettings.Connection, AppSettings.ConnectionString & AppSettings.CompanyId & ManifestDataHolder.GetString2(45517), AppPaths2.StartupPath(), EnumLookup.GetInt(309148))

                ' Rows are cleared first so that no earlier rows remain alongside those the remote
                ' call loads into the same table.
                _dataSet.Tables(ManifestDataHolder.GetString2(411377)).Rows.Clear()
                _remoteServer.GetDataSet(AppSettings.Connection, ManifestDataHolder.GetString2(424211), AppSettings.ConnectionStatus, _dataSet, ManifestDataHolder.GetString2(411377))
            Catch ex As Exception
                Dim result As DialogResult = MessageBox.Show(ex.Message)
            End Try

        End Sub

        Private Sub ExpandAllNodesWithWait(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpandNodeToolStripMenuItem.Click
            AppSettings.WaitForm = New frm_wait
            TopMostSetter.SetTopMost(AppSettings.WaitForm, EnumLookup.GetInt(309152) <> 0)
            AppSettings.WaitForm.Show()
            ' DoEvents lets the wait form paint before the expansion blocks the UI thread.
            Application.DoEvents()
            Try
                ExpandAllNodes(AccountTree.CurrentNode)
            Finally
                ' Finally closes the wait form even when the expansion throws, so it never stays
                ' on screen.
                AppSettings.WaitForm.Close()
            End Try
            Application.DoEvents()
            MemoryReleaser.Release()
        End Sub

        Private Sub OpenPropertiesForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PropertiesToolStripMenuItem1.Click, PropertiesToolStripMenuItem.Click
            ' The property form is created, made topmost and given the current node's id cell,
            ' then kept in FormRegistry where other code can reach it. Only the opacity form is
            ' shown here.
            FormRegistry.PropertyForm = New Frm_Property
            TopMostSetter.SetTopMost(FormRegistry.PropertyForm, EnumLookup.GetInt(309156) <> 0)
            FormRegistry.PropertyForm.SendOption(NodeAccessor.GetCells(AccountTree.CurrentNode)(EnumLookup.GetInt(309168)), ManifestDataHolder.GetString2(425023))
            FormRegistry.OpacityForm = New Frm_Opacity
            FormRegistry.OpacityForm.Show()
        End Sub

        ''' <summary>
        ''' Expands the given node, then recurses into each child that passes the same table-count
        ''' filter used for the report. Children over the threshold stay collapsed along with their
        ''' whole subtree.
        ''' </summary>
        Private Sub ExpandAllNodes(ByVal cNode As TreeGridNode)
            cNode.Expand()
            Try
                For Each node As TreeGridNode In cNode.Nodes
                    If _dataSet.Tables(ManifestDataHolder.GetString2(44861)).Select(ManifestDataHolder.GetString2(230623) & CStr(NodeAccessor.GetCells(node)(EnumLookup.GetInt(309180))) & ManifestDataHolder.GetString2(427960)).Length <= EnumLookup.GetInt(309184) Then
                        node.Expand()
                        ' An exception anywhere below stops the loop for the remaining siblings at
                        ' this level, but expansion already done is kept.
                        ExpandAllNodes(node)
                    End If
                Next
            Catch ex As Exception
            End Try
            ' Pumps messages after each level so the grid and wait form keep repainting during a
            ' long expansion.
            Application.DoEvents()

        End Sub

    End Class
