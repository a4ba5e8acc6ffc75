' Handles the taxonomy tree in this form. It removes a tagged node, recalculates totals in bulk,
' restores the combo selection once the tree has loaded, filters the secondary tree by search
' text, and rolls child amounts up to their ancestors. Deleting and bulk saving both follow the
' same recalculation path: UpdateNodeTotals runs for qualifying nodes, then either
' RecalculateTaxonomyTotals or RefreshGroupTotals, and SaveTaxonomyData runs last. OnSaveClick
' must fill _linkedItems through ExpandAndCollectNodes before it processes them. SaveNodeTotals
' writes ancestor sums into the grid cells and into dt_SaveData, and BuildNodeValue later reads
' amounts back from dt_SaveData.
Imports System.IO
Imports System.ComponentModel
Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the delete statement as prefix + tag value + suffix, doubling every single quote in
    ''' the tag value so it stays inside the literal (O'Neil becomes O''Neil). Any exception, such
    ''' as CurrentNode being Nothing, is caught at the end and only shown in a message box.
    ''' </summary>
    Private Sub DeleteCurrentNode()
        Try
            Dim strsql As String = ""
            Dim strDelete As String = ManifestDataHolder.GetString2(378830)
            Dim tagObj As Object = tgv_Taxonomy.CurrentNode.Tag

            strsql = strDelete & Replace(SessionState.ToStr(tagObj(ManifestKeyHolder.GetInt(229984))), "'", "''") & ManifestDataHolder.GetString2(12688)

            ' Success means the cleaned return value parses to a positive number, or
            ' AppSettings.LastMessage is blank after the call. On any other outcome LastMessage is
            ' shown and the grid is left unchanged.
            If CInt(Val(SessionState.Clean(_remoteServer.ExecuteNonQueryNew(AppSettings.ReportSubtitle, strsql, AppSettings.LastMessage, Nothing)))) > 0 Or Trim(AppSettings.LastMessage) = "" Then

                ' Cells 3 and 13 become 1000 times cells 2 and 12, so a cell 2 of "4.5" gives
                ' 4500. Val turns non-numeric text into 0.
                tgv_Taxonomy.CurrentNode.Cells(3).Value = Val(SessionState.Clean(tgv_Taxonomy.CurrentNode.Cells(2).Value)) * 1000
                tgv_Taxonomy.CurrentNode.Cells(13).Value = Val(SessionState.Clean(tgv_Taxonomy.CurrentNode.Cells(12).Value)) * 1000

                Dim del As TreeGridNode = tgv_Taxonomy.CurrentNode

                ' Nodes whose upper-cased tag field contains the looked-up marker first refresh
                ' their parent's totals. Both branches then choose the recalculation the same way:
                ' RecalculateTaxonomyTotals when GetTaxonomyValue returns non-empty text,
                ' otherwise RefreshGroupTotals. RefreshGroupTotals gets a tag field converted by
                ' CDbl, which throws if that field is not numeric.
                If UCase(CStr(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(230040)))).Contains(ManifestDataHolder.GetString2(158472)) Then
                    UpdateNodeTotals(tgv_Taxonomy.CurrentNode.Parent)
                    If GetTaxonomyValue(CStr(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(230052)))) <> "" Then
                        RecalculateTaxonomyTotals(CStr(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(230068))))
                    Else
                        RefreshGroupTotals(CDbl(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(230080))))
                    End If
                Else
                    If GetTaxonomyValue(CStr(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(230092)))) <> "" Then
                        RecalculateTaxonomyTotals(CStr(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(230108))))
                    Else
                        RefreshGroupTotals(CDbl(tgv_Taxonomy.CurrentNode.Tag(ManifestKeyHolder.GetInt(230120))))
                    End If
                End If

                ' Rows are synced and saved only after the totals above have been recalculated, so
                ' the saved data includes the new totals.
                SyncNodeRows(tgv_Taxonomy.CurrentNode)
                SaveTaxonomyData()

            Else
                Dim ss As DialogResult
                ss = MessageBox.Show(AppSettings.LastMessage)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    Private Sub OnDeleteClick(sender As Object, e As EventArgs) Handles RemoveTaggingToolStripMenuItem.Click
        DeleteCurrentNode()
    End Sub

    ''' <summary>
    ''' Expands the node, then walks its children depth-first. The chk flag means only the first
    ''' child at each level that passes CheckInComputeCell is added to _linkedItems, so every
    ''' expanded node contributes at most one entry. Only children whose ElementNode passes
    ''' CanExpand are recursed into.
    ''' </summary>
    Private Sub ExpandAndCollectNodes(ByVal node As TreeGridNode)
        ''EXPAND THE CHILD NODES OF SELECTED NODE
        Dim ss As Boolean = node.Expand()

        Dim chk As Boolean = False
        For Each child As TreeGridNode In node.Nodes

            If CheckInComputeCell(child) = True Then
                ' Reports the child's cell text plus a suffix through SessionState.ToStr, the same
                ' call shape OnSaveClick uses for its progress text.
                SessionState.ToStr(CStr(child.Cells(ManifestKeyHolder.GetInt(230128)).Value & ManifestDataHolder.GetString2(378962)), ManifestKeyHolder.GetInt(230132), ManifestKeyHolder.GetInt(230136))

                If chk = False Then
                    Dim i As Integer = _linkedItems.Add(child)
                    chk = True
                End If

            End If

            Dim isMarked As Boolean = child.Cells(ManifestKeyHolder.GetInt(230144)).Value = ManifestDataHolder.GetString2(378971)

            If CanExpand(CType(child.Tag, ElementNode)) Then
                ExpandAndCollectNodes(child)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Runs in two progress phases. The first rebuilds _linkedItems from a fresh list by walking
    ''' the tree from the root. The second runs the delete path's recalculation on each collected
    ''' node, without the ×1000 rescaling and without SyncNodeRows. SaveTaxonomyData is called once
    ''' at the end, not once per node.
    ''' </summary>
    Private Sub OnSaveClick(sender As Object, e As EventArgs)
        _linkedItems = New ArrayList

        SessionState.StartProgress(ManifestKeyHolder.GetInt(230152), ManifestKeyHolder.GetInt(230156))
        SessionState.ToStr("Expand Mem", ManifestKeyHolder.GetInt(230160), ManifestKeyHolder.GetInt(230164))
        ExpandAndCollectNodes(tgv_Taxonomy.Nodes(ManifestKeyHolder.GetInt(230168)))
        SessionState.EndProgress()

        ' The progress maximum is the number of collected nodes plus a fixed offset, so it grows
        ' with the result of the first phase.
        SessionState.StartProgress(ManifestKeyHolder.GetInt(230172), _linkedItems.Count + ManifestKeyHolder.GetInt(230176))
        For Each child As TreeGridNode In _linkedItems
            SessionState.ToStr(CStr(ManifestDataHolder.GetString2(379111) & child.Cells(ManifestKeyHolder.GetInt(230180)).Value & ManifestDataHolder.GetString2(26516)), ManifestKeyHolder.GetInt(230184), ManifestKeyHolder.GetInt(230188))

            Dim isMarked As Boolean = child.Cells(ManifestKeyHolder.GetInt(230192)).Value = ManifestDataHolder.GetString2(379138)

            If UCase(CStr(child.Tag(ManifestKeyHolder.GetInt(230208)))).Contains(ManifestDataHolder.GetString2(158472)) Then
                UpdateNodeTotals(child.Parent)
                If GetTaxonomyValue(CStr(child.Tag(ManifestKeyHolder.GetInt(230220)))) <> "" Then
                    RecalculateTaxonomyTotals(CStr(child.Tag(ManifestKeyHolder.GetInt(230236))))
                Else
                    RefreshGroupTotals(CDbl(child.Tag(ManifestKeyHolder.GetInt(230248))))
                End If
            Else
                If GetTaxonomyValue(CStr(child.Tag(ManifestKeyHolder.GetInt(230260)))) <> "" Then
                    RecalculateTaxonomyTotals(CStr(child.Tag(ManifestKeyHolder.GetInt(230276))))
                Else
                    RefreshGroupTotals(CDbl(child.Tag(ManifestKeyHolder.GetInt(230288))))
                End If
            End If
        Next

        SessionState.ToStr(ManifestDataHolder.GetString2(379207), ManifestKeyHolder.GetInt(230292), ManifestKeyHolder.GetInt(230296))
        SaveTaxonomyData()
        SessionState.EndProgress()

    End Sub

    ''' <summary>
    ''' With no SourceName, the saved combo index is read from the first line of a file under the
    ''' startup path. A missing file keeps the default, a read error uses the fallback, and Val
    ''' turns non-numeric text into 0. If assigning the index throws, another fixed index is used.
    ''' Each recognised SourceName maps to its own fixed index. The tree is then located and focused
    ''' in every case.
    ''' </summary>
    Private Sub OnLoadCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bkw_FillTree.RunWorkerCompleted
        If AppSettings.SourceName = "" Then
            Dim selIndex As Integer = ManifestKeyHolder.GetInt(230304)
            Try
                If File.Exists(Application.StartupPath & ManifestDataHolder.GetString2(367195)) Then
                    Using reader As StreamReader = New StreamReader(Application.StartupPath & ManifestDataHolder.GetString2(367195))
                        selIndex = CInt(Val(SessionState.Clean(reader.ReadLine())))
                    End Using
                End If
            Catch ex As Exception
                selIndex = ManifestKeyHolder.GetInt(230308)
            End Try

            Try
                SessionState.ShowError(ManifestDataHolder.GetString2(379238) & CStr(selIndex))
                WebCombo1.SelectedIndex = selIndex
            Catch ex As Exception
                WebCombo1.SelectedIndex = ManifestKeyHolder.GetInt(230312)
            End Try

        ElseIf AppSettings.SourceName = ManifestDataHolder.GetString2(218516) Then
            WebCombo1.SelectedIndex = ManifestKeyHolder.GetInt(230320)
        ElseIf AppSettings.SourceName = ManifestDataHolder.GetString2(218543) Then
            WebCombo1.SelectedIndex = ManifestKeyHolder.GetInt(230328)
        Else
            WebCombo1.SelectedIndex = ManifestKeyHolder.GetInt(230332)
        End If

        LocateNode()
        Dim yy As Boolean = tgv_Taxonomy.Focus()
    End Sub

    ''' <summary>
    ''' Strips tabs, replaces the literal "Pending issues" with a looked-up string and removes
    ''' "Summary notes" from the active cell's trimmed display text. Blank text counts as data
    ''' (True), and so does numeric text. Otherwise the result depends on whether the cell's formula
    ''' is numeric. So "abc" with the formula "abc" returns False, while an empty cell returns True.
    ''' </summary>
    Private Function HasSpreadsheetData() As Boolean
        If Len(Replace(Replace(Replace(Trim(SessionState.Clean(Spreadsheet.ActiveCell.DisplayText)), vbTab, ""), "Pending issues", ManifestDataHolder.GetString2(6934)), "Summary notes", "")) > 0 Then
            If IsNumeric(Replace(Replace(Replace(Trim(SessionState.Clean(Spreadsheet.ActiveCell.DisplayText)), vbTab, ""), "Pending issues", ManifestDataHolder.GetString2(6934)), "Summary notes", "")) Then
                Return True
            ElseIf IsNumeric(SessionState.Clean(Spreadsheet.ActiveCell.Formula)) Then
                Return True
            Else
                Return False

            End If
        Else
            Return True
        End If

    End Function

    Private Sub OnPrintClick(sender As Object, e As EventArgs)

    End Sub

    Private Sub OnRefreshClick(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Reuses the main form's Tag Notes menu handler, passing Nothing for both sender and
    ''' arguments.
    ''' </summary>
    Private Sub OnTagNotesClick(sender As Object, e As EventArgs)

        FormRegistry.MainForm.TagNotesToolStripMenuItem_Click(Nothing, Nothing)

    End Sub

    Private Sub OnPendingIssuesClick(sender As Object, e As EventArgs)

        ' The current option is handed to the dialog before it is shown modally.
        Dim OBJ As New frm_PendingIssues
        OBJ.SendOption(_selectedOption)

        Dim result As DialogResult = OBJ.ShowDialog()
    End Sub

    ''' <summary>
    ''' Clears the grey "Search" placeholder on focus. Setting Text raises TextChanged, and
    ''' ApplyMemberFilter skips that event because the text is then empty and below the length
    ''' threshold.
    ''' </summary>
    Private Sub ResetSearchBox(sender As Object, e As EventArgs) Handles txt_MemberSearch.Enter
        If txt_MemberSearch.Text = "Search" Then

            txt_MemberSearch.Text = ""
            txt_MemberSearch.ForeColor = Color.Black
        End If

    End Sub

    Private Sub SetSearchPlaceholder(sender As Object, e As EventArgs) Handles txt_MemberSearch.Leave

        ' Restores the placeholder when the box is left blank. ApplyMemberFilter ignores the exact
        ' text "Search", so restoring it does not run a filter.
        If Trim(txt_MemberSearch.Text) = "" Or Trim(txt_MemberSearch.Text) = "Search" Then

            txt_MemberSearch.Text = "Search"
            txt_MemberSearch.ForeColor = Color.Gray

        End If

    End Sub

    ''' <summary>
    ''' Recursive, depth-first. The search text is trimmed and matched against cell 0 as a
    ''' case-insensitive substring, so " cash" matches "Cash and equivalents". Leaves always get one
    ''' of two visibility flags, depending on whether they match. A parent has its visibility set
    ''' only when none of its direct children has "Rem" in cell 1 and the parent's own text does not
    ''' match; otherwise the parent is left as it was.
    ''' </summary>
    Private Sub ApplySearchFilter(ByVal child As TreeGridNode, ByVal str As String)

        For Each children As TreeGridNode In child.Nodes

            If children.HasChildren Then
                ApplySearchFilter(children, str)

                Dim s = (From n In children.Nodes
                         Where CStr(n.Cells(1).Value) = "Rem"
                         Select n).ToList()

                If s.Count = 0 Then

                    If Not UCase(CStr(children.Cells(0).Value)).Contains(UCase(Trim(str))) Then
                        children.Visible = ManifestKeyHolder.GetInt(230380) <> 0
                    End If
                End If

            ElseIf Not UCase(CStr(children.Cells(0).Value)).Contains(UCase(Trim(str))) Then
                children.Visible = ManifestKeyHolder.GetInt(230388) <> 0
            Else
                children.Visible = ManifestKeyHolder.GetInt(230392) <> 0
            End If

        Next

    End Sub

    Private Sub ApplyMemberFilter(sender As Object, e As EventArgs) Handles txt_MemberSearch.TextChanged
        Dim node As TreeGridNode
        ' Filters only when the box does not hold the placeholder and its untrimmed length reaches
        ' the threshold. Top-level parents are judged by MatchesNoteFilter on their direct
        ' children, not by the "Rem" check that ApplySearchFilter uses.
        If txt_MemberSearch.Text <> "Search" And Len(txt_MemberSearch.Text) >= ManifestKeyHolder.GetInt(230404) Then
            For Each node In SecondaryTree.Nodes
                If node.HasChildren Then
                    ApplySearchFilter(node, txt_MemberSearch.Text)

                    Dim chdnode As IEnumerable(Of TreeGridNode) = From child As TreeGridNode In node.Nodes
                                                                  Where MatchesNoteFilter(child)
                                                                  Select child

                    If chdnode.ToList.Count = 0 Then

                        If Not UCase(CStr(node.Cells(0).Value)).Contains(UCase(Trim(txt_MemberSearch.Text))) Then
                            node.Visible = ManifestKeyHolder.GetInt(230416) <> 0
                        End If

                    End If

                ElseIf Not UCase(CStr(node.Cells(0).Value)).Contains(UCase(Trim(txt_MemberSearch.Text))) Then
                    node.Visible = ManifestKeyHolder.GetInt(230424) <> 0
                Else
                    node.Visible = ManifestKeyHolder.GetInt(230428) <> 0
                End If

            Next

        ElseIf Panel1.Visible Then
            ' When the text is too short or is the placeholder, and Panel1 is visible, every
            ' top-level node and all its descendants get their visibility reset.
            For Each node In SecondaryTree.Nodes
                node.Visible = ManifestKeyHolder.GetInt(230432) <> 0
                ClearNodeChecks(node)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Sets Visible on every descendant to the same flag, depth-first. Only visibility changes
    ''' here.
    ''' </summary>
    Private Sub ClearNodeChecks(ByVal node As TreeGridNode)
        For Each child As TreeGridNode In node.Nodes
            child.Visible = ManifestKeyHolder.GetInt(230436) <> 0
            ClearNodeChecks(child)
        Next

    End Sub

    ''' <summary>
    ''' Rolls values up one level per call and recurses, so every ancestor is updated. Recursion
    ''' stops at the node whose ElementNode has no ParentNode. The parent's cells 3, 12 and 13 are
    ''' set to the sums of its children's cells, counting only children where at least one of the
    ''' three checked cells is non-blank. For example, children holding 100 and 250.5 give the
    ''' parent 350.5. Val stops at a comma, so "1,000" adds 1.
    ''' </summary>
    Private Sub SaveNodeTotals(ByVal snode As TreeGridNode, ByVal locnode As TreeGridNode)

        If CType(snode.Tag, ElementNode).ParentNode IsNot Nothing Then

            snode = snode.Parent
            Dim celval As Decimal = 0
            Dim celval1 As Decimal = 0
            Dim celval2 As Decimal = 0
            Dim bcheck As Object = False

            ' Clearing first means a parent with no contributing child ends up blank rather than
            ' keeping a stale sum.
            snode.Cells(3).Value = ""
            snode.Cells(12).Value = ""
            snode.Cells(13).Value = ""

            For Each child As TreeGridNode In snode.Nodes

                If Trim(SessionState.Clean(child.Cells(ManifestKeyHolder.GetInt(230456)).Value)) <> "" Or Trim(SessionState.Clean(child.Cells(ManifestKeyHolder.GetInt(230468)).Value)) <> "" Or Trim(SessionState.Clean(child.Cells(ManifestKeyHolder.GetInt(230480)).Value)) <> "" Then
                    bcheck = True

                    celval += Val(Trim(SessionState.Clean(child.Cells(3).Value)))
                    celval1 += Val(Trim(SessionState.Clean(child.Cells(12).Value)))
                    celval2 += Val(Trim(SessionState.Clean(child.Cells(13).Value)))

                End If

            Next

            Dim strpath As String = CType(snode.Tag, ElementNode).FullPath
            ' A report row is added for each of the three formats whether or not any child
            ' contributed. The key is the parent's FullPath plus a location tag field, with the
            ' looked-up substring replaced.
            AddReportRow(Replace(CStr(strpath & locnode.Tag(ManifestKeyHolder.GetInt(230516))), ManifestDataHolder.GetString2(330669), ManifestDataHolder.GetString2(12799)), AppSettings.DefaultDateFormat)
            strpath = CType(snode.Tag, ElementNode).FullPath
            AddReportRow(Replace(CStr(strpath & locnode.Tag(ManifestKeyHolder.GetInt(230528))), ManifestDataHolder.GetString2(330669), ManifestDataHolder.GetString2(12799)), AppSettings.DefaultNumberFormat)
            strpath = CType(snode.Tag, ElementNode).FullPath
            AddReportRow(Replace(CStr(strpath & locnode.Tag(ManifestKeyHolder.GetInt(230540))), ManifestDataHolder.GetString2(330669), ManifestDataHolder.GetString2(12799)), AppSettings.DefaultCurrencyFormat)

            ' When a child contributed, the sums go into the grid and three dt_SaveData rows are
            ' appended, one each for the date, number and currency formats. Their values come from
            ' cells 1, 11 and 15.
            If bcheck = True Then
                snode.Cells(3).Value = celval
                snode.Cells(12).Value = celval1
                snode.Cells(13).Value = celval2

                ''FOR DATASOURCE TABLE

                Dim dr As DataRow
                dr = dt_SaveData.NewRow()
                dr(ManifestDataHolder.GetString2(21383)) = snode.Cells(1).Value
                dr(ManifestDataHolder.GetString2(135666)) = Replace(CStr(CType(snode.Tag, ElementNode).FullPath & locnode.Tag(ManifestKeyHolder.GetInt(230576))), ManifestDataHolder.GetString2(330669), ManifestDataHolder.GetString2(12799))
                dr(ManifestDataHolder.GetString2(53881)) = AppSettings.DefaultDateFormat
                dr(ManifestDataHolder.GetString2(219197)) = ""
                ' Every appended row takes cell 2 of the grid's current node, not of snode, along
                ' with the active sheet name and period code.
                dr(ManifestDataHolder.GetString2(362122)) = tgv_Taxonomy.CurrentNode.Cells(2).Value
                dr(ManifestDataHolder.GetString2(351251)) = _activeSheetName
                dr(ManifestDataHolder.GetString2(362101)) = _periodCode

                ' snode has already been replaced by its parent, so this marks the row only when
                ' that parent is the top of the element hierarchy.
                If CType(snode.Tag, ElementNode).ParentNode Is Nothing Then
                    dr(ManifestDataHolder.GetString2(362086)) = 1
                End If

                dt_SaveData.Rows.Add(dr)

                dr = dt_SaveData.NewRow()
                dr(ManifestDataHolder.GetString2(21383)) = snode.Cells(11).Value
                dr(ManifestDataHolder.GetString2(135666)) = Replace(CStr(CType(snode.Tag, ElementNode).FullPath & locnode.Tag(ManifestKeyHolder.GetInt(230600))), ManifestDataHolder.GetString2(330669), ManifestDataHolder.GetString2(12799))
                dr(ManifestDataHolder.GetString2(53881)) = AppSettings.DefaultNumberFormat
                dr(ManifestDataHolder.GetString2(219197)) = ""
                dr(ManifestDataHolder.GetString2(362122)) = tgv_Taxonomy.CurrentNode.Cells(2).Value
                dr(ManifestDataHolder.GetString2(351251)) = _activeSheetName
                dr(ManifestDataHolder.GetString2(362101)) = _periodCode

                If CType(snode.Tag, ElementNode).ParentNode Is Nothing Then
                    dr(ManifestDataHolder.GetString2(362086)) = 1
                End If

                dt_SaveData.Rows.Add(dr)

                dr = dt_SaveData.NewRow()
                dr(ManifestDataHolder.GetString2(21383)) = snode.Cells(15).Value
                dr(ManifestDataHolder.GetString2(135666)) = Replace(CStr(CType(snode.Tag, ElementNode).FullPath & locnode.Tag(ManifestKeyHolder.GetInt(230624))), ManifestDataHolder.GetString2(330669), ManifestDataHolder.GetString2(12799))
                dr(ManifestDataHolder.GetString2(53881)) = AppSettings.DefaultCurrencyFormat
                dr(ManifestDataHolder.GetString2(219197)) = ""
                dr(ManifestDataHolder.GetString2(362122)) = tgv_Taxonomy.CurrentNode.Cells(2).Value
                dr(ManifestDataHolder.GetString2(351251)) = _activeSheetName
                dr(ManifestDataHolder.GetString2(362101)) = _periodCode

                If CType(snode.Tag, ElementNode).ParentNode Is Nothing Then
                    dr(ManifestDataHolder.GetString2(362086)) = 1
                End If
                dt_SaveData.Rows.Add(dr)
            End If

            ' Recurses with the parent just updated, so the next level up sums values that include
            ' these new totals.
            SaveNodeTotals(snode, locnode)

        End If

    End Sub

    ''' <summary>
    ''' Sums the first looked-up column over dt_SaveData rows matching the key and period, carrying
    ''' a string total (rows of 10 and 5.5 give "15.5"). If no rows match anywhere, the result is an
    ''' empty string. Export-table rows are added only when _sourceTable has no row for the key.
    ''' CDbl throws on a DBNull amount.
    ''' </summary>
    Private Function BuildNodeValue(ByVal key As String, ByVal period As String) As String
        Dim result As String = ""
        Dim rows As DataRow() = dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(key) & ManifestDataHolder.GetString2(37681) & period)
        For Each row As DataRow In rows
            result = CStr(Val(result) + CDbl(row(ManifestDataHolder.GetString2(21383))))
        Next

        If _sourceTable.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(key) & ManifestDataHolder.GetString2(12688)).Length = 0 Then
            Dim exportRows As DataRow() = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(key) & ManifestDataHolder.GetString2(37681) & period)
            For Each row As DataRow In exportRows
                result = CStr(Val(result) + CDbl(row(ManifestDataHolder.GetString2(21383))))
            Next
        End If

        Return result
    End Function

End Class
