' Keeps a taxonomy tree grid, a local save table, the export data set and the embedded worksheet
' in step when node values are cleared, and styles or locates nodes in that grid. ExportNodeRows
' builds a key from two nodes, then deletes matching rows, queues entries in _sourceTable, blanks
' node cells and finally hands off to SaveNodeEntry. SelectNodeByPath walks the grid from a
' separator-joined index path, while FindAncestorKey and FindAncestorLabel walk upward through
' Parent links. ApplyRowStyle ties balances from ComputeBalance to node colors and fonts through
' the font helpers. The toolbar handlers and SaveAllPendingNodes each re-fetch the worksheet and
' set the same three sheet flags.
Imports App

Partial Public Class Frm_Excel
    Inherits Form

    ''' <summary>
    ''' Only one branch runs: the first non-empty of zsz, dwz and bbz, checked in that order, picks
    ''' a single format setting, and when all three are empty the last branch clears all three
    ''' formats for kmjd. Every exception is swallowed, so a failure midway leaves earlier deletions
    ''' already committed and SaveNodeEntry uncalled.
    ''' </summary>
    Private Sub ExportNodeRows(ByVal cwyj As AdvancedDataGridView.TreeGridNode, ByVal kmjd As AdvancedDataGridView.TreeGridNode, ByVal kmzb As Object, Optional ByVal zsz As String = "", Optional ByVal dwz As String = "", Optional ByVal bbz As String = "")
        Try
            Dim cws As String = CType(NodeAccessor.GetCells(cwyj), ElementNode).FullPath
            Dim jdmc As Object = NodeAccessor.GetCells(kmjd)
            ' The lookup key joins cwyj's FullPath with one cell of kmjd, passes it through
            ' KeyConverter and then replaces one configured substring with another. The first
            ' three branches reuse this same key in every filter.
            Dim aaa As String = KeyConverter.ToKey(cws & jdmc(ManifestKeyHolder.GetInt(225848))).Replace(ManifestDataHolder.GetString2(330669), ManifestDataHolder.GetString2(12799))

            If zsz <> "" Then
                Dim jlx As DataRow()
                ' The filter is the key wrapped between two fixed pieces and ended with the format
                ' setting. The same filter shape is reused on dt_SaveData below, so both tables
                ' are matched on key plus format.
                jlx = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(aaa) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultDateFormat)
                For Each zb As DataRow In jlx
                    ' ClearCell is only called when both looked-up columns hold non-empty text, so
                    ' it never receives an empty value.
                    If StringConverter2.AsString(SessionState.Clean(zb(ManifestDataHolder.GetString2(218258)))) <> "" Then
                        If StringConverter2.AsString(SessionState.Clean(zb(ManifestDataHolder.GetString2(219197)))) <> "" Then
                            ClearCell(SessionState.Clean(zb(ManifestDataHolder.GetString2(219197))))
                        End If
                    End If
                    ' One _sourceTable row is queued per matching export row. With no matches
                    ' nothing is queued, and with several matches the same key is queued several
                    ' times.
                    _sourceTable.Rows.Add("", aaa, "", "", AppSettings.DefaultDateFormat)
                    Dim ajbx As DataRow()
                    ' The dt_SaveData cleanup sits inside the export-row loop. It therefore runs
                    ' only when at least one export row matched, and on later iterations it finds
                    ' the rows already removed.
                    ajbx = dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(aaa) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultDateFormat)
                    For Each r As DataRow In ajbx
                        r.Delete()
                    Next
                    ' The deletions are committed before the next export row is handled, so a
                    ' following Select works on the table without them.
                    TableChangesAccepter.AcceptChanges(dt_SaveData)
                Next
                ' Only this format's cell on cwyj is blanked. SaveNodeEntry then receives the new
                ' value for this format alone and empty strings for the other two.
                cwyj.Cells(ManifestKeyHolder.GetInt(225904)).Value = ""
                SaveNodeEntry(cwyj, kmzb, kmjd, zsz, "", "")
            ElseIf dwz <> "" Then
                Dim jlx As DataRow()
                jlx = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(aaa) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultNumberFormat)
                For Each zb As DataRow In jlx
                    If StringConverter2.AsString(SessionState.Clean(zb(ManifestDataHolder.GetString2(218258)))) <> "" Then
                        If StringConverter2.AsString(SessionState.Clean(zb(ManifestDataHolder.GetString2(219197)))) <> "" Then
                            ClearCell(SessionState.Clean(zb(ManifestDataHolder.GetString2(219197))))
                        End If
                    End If
                    _sourceTable.Rows.Add("", aaa, "", "", AppSettings.DefaultNumberFormat)
                    Dim ajbx As DataRow()
                    ajbx = dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(aaa) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultNumberFormat)
                    For Each r As DataRow In ajbx
                        r.Delete()
                    Next
                    TableChangesAccepter.AcceptChanges(dt_SaveData)
                Next
                ' Same flow as the first branch, but for the number format setting and its own
                ' cell.
                cwyj.Cells(ManifestKeyHolder.GetInt(225960)).Value = ""
                SaveNodeEntry(cwyj, kmzb, kmjd, "", dwz, "")
            ElseIf bbz <> "" Then
                Dim jlx As DataRow()
                jlx = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(aaa) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultCurrencyFormat)
                For Each zb As DataRow In jlx
                    If StringConverter2.AsString(SessionState.Clean(zb(ManifestDataHolder.GetString2(218258)))) <> "" Then
                        If StringConverter2.AsString(SessionState.Clean(zb(ManifestDataHolder.GetString2(219197)))) <> "" Then
                            ClearCell(SessionState.Clean(zb(ManifestDataHolder.GetString2(219197))))
                        End If
                    End If
                    _sourceTable.Rows.Add("", aaa, "", "", AppSettings.DefaultCurrencyFormat)
                    Dim ajbx As DataRow()
                    ajbx = dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(aaa) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultCurrencyFormat)
                    For Each r As DataRow In ajbx
                        r.Delete()
                    Next
                    TableChangesAccepter.AcceptChanges(dt_SaveData)
                Next
                ' Same flow again, for the currency format setting and its own cell.
                cwyj.Cells(ManifestKeyHolder.GetInt(226016)).Value = ""
                SaveNodeEntry(cwyj, kmzb, kmjd, "", "", bbz)
            Else
                Dim jlx As DataRow()
                ' Unlike the other branches, this filter ends with a fixed piece instead of a
                ' format setting.
                jlx = TableLookup.GetTable(DataSetAccessor.GetTables(AppSettings.ExportData), ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(aaa) & ManifestDataHolder.GetString2(12688))
                For Each zb As DataRow In jlx
                    If StringConverter2.AsString(SessionState.Clean(zb(ManifestDataHolder.GetString2(218258)))) <> "" Then
                        If StringConverter2.AsString(SessionState.Clean(zb(ManifestDataHolder.GetString2(219197)))) <> "" Then
                            ClearCell(SessionState.Clean(zb(ManifestDataHolder.GetString2(219197))))
                        End If
                    End If
                    ' Three rows are queued, one per format setting. Each takes its key from a
                    ' different kmjd cell rather than from aaa.
                    _sourceTable.Rows.Add("", NodeAccessor.GetCells(kmjd)(ManifestKeyHolder.GetInt(226052)), "", "", AppSettings.DefaultDateFormat)
                    _sourceTable.Rows.Add("", NodeAccessor.GetCells(kmjd)(ManifestKeyHolder.GetInt(226088)), "", "", AppSettings.DefaultNumberFormat)
                    _sourceTable.Rows.Add("", NodeAccessor.GetCells(kmjd)(ManifestKeyHolder.GetInt(226124)), "", "", AppSettings.DefaultCurrencyFormat)
                    Dim ajbx As DataRow()
                    ' The save-table filter is keyed on yet another kmjd cell value, not on aaa.
                    ajbx = dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(kmjd)(ManifestKeyHolder.GetInt(226148))) & ManifestDataHolder.GetString2(12688))
                    For Each r As DataRow In ajbx
                        r.Delete()
                    Next
                    TableChangesAccepter.AcceptChanges(dt_SaveData)
                Next
                ' In this branch the cells cleared belong to kmjd, not cwyj, and SaveNodeEntry is
                ' called with all three values empty.
                kmjd.Cells(ManifestKeyHolder.GetInt(226164)).Value = ""
                kmjd.Cells(ManifestKeyHolder.GetInt(226168)).Value = ""
                kmjd.Cells(ManifestKeyHolder.GetInt(226172)).Value = ""
                SaveNodeEntry(cwyj, kmzb, kmjd, "", "", "")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Parts of cw_yj are child indices read from last to first. For parts 2, 0, 5 the code takes
    ''' top-level node 5, expands it, takes its child 0, expands that node and takes its child 2.
    ''' kmk must be contained in the reached node's cell for any highlight or scroll to happen.
    ''' Errors are swallowed.
    ''' </summary>
    Private Sub SelectNodeByPath(ByVal cw_yj As String, ByVal kmk As String, Optional ByVal b As Boolean = False, Optional ByVal c As Boolean = True)
        Try
            Dim separators As Char() = {ChrW(ManifestKeyHolder.GetInt(226184))}
            Dim aa As Array = cw_yj.Split(separators)
            Dim kmjd As AdvancedDataGridView.TreeGridNode = Nothing

            For i As Integer = aa.Length - 1 To 0 Step -1
                ' Empty parts are skipped, so doubled or trailing separators do not shift the
                ' walk.
                If StringConverter2.AsString(SessionState.Clean(aa.GetValue(i))) <> "" Then
                    If kmjd IsNot Nothing Then
                        kmjd.Expand()
                        ' Each part goes through DoubleConverter and then CInt, so a part such as
                        ' 2.6 becomes index 3. An index out of range ends the method through the
                        ' Catch.
                        kmjd = kmjd.Nodes(CInt(DoubleConverter.ToDouble(aa.GetValue(i))))
                    Else
                        kmjd = tgv_Taxonomy.Nodes(CInt(DoubleConverter.ToDouble(aa.GetValue(i))))
                    End If
                End If
            Next
            Dim b1 As Object = NodeAccessor.GetCells(kmjd)

            ' Both sides are normalized before the substring test, so kmk only needs to appear
            ' inside the node's cell text.
            If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(b1(ManifestKeyHolder.GetInt(226212)))), TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(kmk)))) Then
                If c Then
                    ShowNodeInfo(kmjd)
                    Dim a_wrq As Integer = _pendingNodes.IndexOf(kmjd)
                End If

                ' The node's cell becomes the current cell. The grid then scrolls so the first
                ' visible row is a configured offset above the node's row, keeping some rows above
                ' it in view.
                If b Then
                    GridCurrentCellSetter.SetCurrent(tgv_Taxonomy, kmjd.Cells(ManifestKeyHolder.GetInt(226216)))
                    GridScrollPositioner.SetIndex(tgv_Taxonomy, CellIndexReader.GetIndex(kmjd.Cells(ManifestKeyHolder.GetInt(226220))) - ManifestKeyHolder.GetInt(226224))
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Resets the back color of the node's default cell style to the color supplied by
    ''' EmptyBackColorProvider.
    ''' </summary>
    Private Sub ShowNodeInfo(ByVal sdgwe As AdvancedDataGridView.TreeGridNode)
        StyleAppearanceSetter.Apply(DefaultCellStyleReader.GetDefaultCellStyle(sdgwe), EmptyBackColorProvider.GetValue())
    End Sub

    ''' <summary>
    ''' Each of the three sheet flags is set to True when its configured integer is non-zero.
    ''' ResetToolbarState and SaveAllPendingNodes follow the same pattern with their own keys.
    ''' </summary>
    Private Sub UpdateToolbarState(ByVal sender As Object, ByVal e As System.EventArgs)
        SheetProtectionToggler.SetSheetFlag(ComObjectAccess.Unwrap(SheetAccessor.GetWorksheet(ExcelControl)), ManifestKeyHolder.GetInt(226228) <> 0)
        SheetEnabledSetter.SetFlag(ComObjectAccess.Unwrap(SheetAccessor.GetWorksheet(ExcelControl)), ManifestKeyHolder.GetInt(226232) <> 0)
        SheetAccessEnabler.SetFlag(ComObjectAccess.Unwrap(SheetAccessor.GetWorksheet(ExcelControl)), ManifestKeyHolder.GetInt(226236) <> 0)
    End Sub

    Private Sub ResetToolbarState(ByVal sender As Object, ByVal e As System.EventArgs)
        SheetProtectionToggler.SetSheetFlag(ComObjectAccess.Unwrap(SheetAccessor.GetWorksheet(ExcelControl)), ManifestKeyHolder.GetInt(226240) <> 0)
        SheetEnabledSetter.SetFlag(ComObjectAccess.Unwrap(SheetAccessor.GetWorksheet(ExcelControl)), ManifestKeyHolder.GetInt(226244) <> 0)
        SheetAccessEnabler.SetFlag(ComObjectAccess.Unwrap(SheetAccessor.GetWorksheet(ExcelControl)), ManifestKeyHolder.GetInt(226248) <> 0)
    End Sub

    ''' <summary>
    ''' Each pending item is formatted inside its own Try, so one failing item does not stop the
    ''' rest. The list is then replaced and the sheet flags are set.
    ''' </summary>
    Private Sub SaveAllPendingNodes(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            For i As Integer = 0 To _pendingItems.Count - 1
                Try
                    Dim cs As String = StringConverter2.AsString(SessionState.Clean(KeyConverter.ToKey(_pendingItems(i))))
                    FormatCell(cs, ManifestKeyHolder.GetConstant(226260))
                Catch ExceptionVariable As Exception
                End Try
            Next
            ' The list is replaced by a new instance rather than cleared, so any other reference
            ' to the old list still sees its items.
            _pendingItems = New ArrayList
            SheetProtectionToggler.SetSheetFlag(ComObjectAccess.Unwrap(SheetAccessor.GetWorksheet(ExcelControl)), ManifestKeyHolder.GetInt(226272) <> 0)
            SheetEnabledSetter.SetFlag(ComObjectAccess.Unwrap(SheetAccessor.GetWorksheet(ExcelControl)), ManifestKeyHolder.GetInt(226276) <> 0)
            SheetAccessEnabler.SetFlag(ComObjectAccess.Unwrap(SheetAccessor.GetWorksheet(ExcelControl)), ManifestKeyHolder.GetInt(226280) <> 0)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Climbs from cwyj until the current node's parent has a cell equal to the matching cell of a
    ''' fixed top-level node. It then returns cell i of the node just below that parent. For C under
    ''' B under A, where A matches, it checks B (no match), moves to B, sees A match and returns B's
    ''' cell.
    ''' </summary>
    Private Function FindAncestorKey(ByVal cwyj As AdvancedDataGridView.TreeGridNode) As String
        Dim rtrn As String
        Dim datj As AdvancedDataGridView.TreeGridNode
        datj = cwyj
        Dim i As Integer = ManifestKeyHolder.GetInt(226284)
        Do
            Try
                ' Continue Do skips the Exit Do below. The loop therefore ends only on a match or
                ' an exception, and any exception while climbing makes the result an empty string.
                If datj.Parent.Cells(ManifestKeyHolder.GetInt(226288)).Value = tgv_Taxonomy.Nodes(ManifestKeyHolder.GetInt(226292)).Cells(ManifestKeyHolder.GetInt(226296)).Value Then
                    rtrn = StringConverter.ToText(datj.Cells(i).Value)
                Else
                    datj = datj.Parent
                    Continue Do
                End If
            Catch ex As Exception
                rtrn = ""
            End Try
            Exit Do
        Loop
        Return rtrn
    End Function

    ''' <summary>
    ''' Same upward walk as FindAncestorKey, with its own configured cell indices.
    ''' </summary>
    Private Function FindAncestorLabel(ByVal cwyj As AdvancedDataGridView.TreeGridNode) As String
        Dim rtrn As String
        Dim datj As AdvancedDataGridView.TreeGridNode
        datj = cwyj
        Dim i As Integer = ManifestKeyHolder.GetInt(226304)
        Do
            Try
                If datj.Parent.Cells(ManifestKeyHolder.GetInt(226308)).Value = tgv_Taxonomy.Nodes(ManifestKeyHolder.GetInt(226312)).Cells(ManifestKeyHolder.GetInt(226316)).Value Then
                    rtrn = StringConverter.ToText(datj.Cells(i).Value)
                Else
                    datj = datj.Parent
                    Continue Do
                End If
            Catch ex As Exception
                rtrn = ""
            End Try
            Exit Do
        Loop
        Return rtrn
    End Function

    Private Sub ToggleNodeFont(ByVal node As AdvancedDataGridView.TreeGridNode)
        Try
            ' The font family comes from a configured string and the size from DecodeFloat.
            ' Whether the node's ImageIndex equals the configured value chooses between two
            ' size/style pairs. A new Font is created on every call.
            If node.ImageIndex = ManifestKeyHolder.GetInt(226324) Then
                Dim style As FontStyle = CType(ManifestKeyHolder.GetInt(226328), FontStyle)
                node.Cells(ManifestKeyHolder.GetInt(226332)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(226336), style)
            Else
                node.Cells(ManifestKeyHolder.GetInt(226340)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(226344), CType(ManifestKeyHolder.GetInt(226348), FontStyle))
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ToggleNodeFontFallback(ByVal node As AdvancedDataGridView.TreeGridNode)
        Try
            ' Same structure as ToggleNodeFont, with its own configured values.
            If node.ImageIndex = ManifestKeyHolder.GetInt(226352) Then
                Dim style As FontStyle = CType(ManifestKeyHolder.GetInt(226356), FontStyle)
                node.Cells(ManifestKeyHolder.GetInt(226360)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(226364), style)
            Else
                node.Cells(ManifestKeyHolder.GetInt(226368)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(226372), CType(ManifestKeyHolder.GetInt(226376), FontStyle))
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ResetNodeFont(ByVal node As AdvancedDataGridView.TreeGridNode)
        Try
            Dim style As FontStyle = CType(ManifestKeyHolder.GetInt(226380), FontStyle)
            ' Passes the cell's style and ForeColorProvider's color to ChildNodeAdder.AddNode. The
            ' font is then set to the configured family, size and style.
            ChildNodeAdder.AddNode(node.Cells(ManifestKeyHolder.GetInt(226384)).Style, ForeColorProvider.GetColor())
            node.Cells(ManifestKeyHolder.GetInt(226388)).Style.Font = New Font(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(226392), style)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Computes the row's balance for each of the three format settings and finds the node named by
    ''' another column. It then chooses a color and font by comparing the node's cells with those
    ''' balances.
    ''' </summary>
    Private Sub ApplyRowStyle(ByVal row As DataRow, ByVal code As String)
        Try
            Dim g As String = DoubleFormatter.Format(ComputeBalance(AppSettings.DefaultDateFormat, SessionState.Clean(row(ManifestDataHolder.GetString2(12691)))))
            Dim i As String = DoubleFormatter.Format(ComputeBalance(AppSettings.DefaultNumberFormat, SessionState.Clean(row(ManifestDataHolder.GetString2(12691)))))
            Dim ss As String = DoubleFormatter.Format(ComputeBalance(AppSettings.DefaultCurrencyFormat, SessionState.Clean(row(ManifestDataHolder.GetString2(12691)))))
            Dim o As AdvancedDataGridView.TreeGridNode = FindNodeByPath(StringConverter.ToText(row(ManifestDataHolder.GetString2(12743))))
            ' This uses And, not AndAlso, so all four tests are evaluated. When both node cells
            ' are empty and both balances equal the fixed text, the cell keeps its own style
            ' color, gets the fallback font and the method exits.
            If StringConverter2.AsString(SessionState.Clean(o.Cells(ManifestKeyHolder.GetInt(226396)).Value)) = "" And StringConverter2.AsString(SessionState.Clean(o.Cells(ManifestKeyHolder.GetInt(226408)).Value)) = "" And g = ManifestDataHolder.GetString2(45514) And i = ManifestDataHolder.GetString2(45514) Then
                ChildNodeAdder.AddNode(o.Cells(ManifestKeyHolder.GetInt(226436)).Style, StyleColorReader.GetColor(o.Cells(ManifestKeyHolder.GetInt(226440)).Style))
                ToggleNodeFontFallback(o)
                Exit Sub
            End If
            If SessionState.Clean(KeyConverter.ToKey(o.Cells(ManifestKeyHolder.GetInt(226444)).Value)) <> "" Or SessionState.Clean(KeyConverter.ToKey(o.Cells(ManifestKeyHolder.GetInt(226456)).Value)) <> "" Or g <> ManifestDataHolder.GetString2(45514) Or i <> ManifestDataHolder.GetString2(45514) Then
                ToggleNodeFont(o)
                ' Both sides go through NumberConverter.Format, so the node cell and the balance
                ' are compared in the same formatted form.
                If NumberConverter.Format(SessionState.Clean(o.Cells(ManifestKeyHolder.GetInt(226484)).Value)) = NumberConverter.Format(SessionState.Clean(g)) Then
                    ' g is recomputed with the number format setting, so here it equals i. The
                    ' default color is used only when both node cells match. Any mismatch falls
                    ' through to the alert color.
                    g = DoubleFormatter.Format(ComputeBalance(AppSettings.DefaultNumberFormat, SessionState.Clean(row(ManifestDataHolder.GetString2(12691)))))
                    If NumberConverter.Format(SessionState.Clean(o.Cells(ManifestKeyHolder.GetInt(226488)).Value)) = NumberConverter.Format(SessionState.Clean(g)) Then
                        ChildNodeAdder.AddNode(o.Cells(ManifestKeyHolder.GetInt(226492)).Style, DefaultStyle.GetColor())
                        Exit Sub
                    End If
                End If
                ChildNodeAdder.AddNode(o.Cells(ManifestKeyHolder.GetInt(226496)).Style, AlertStyle.GetColor())
            ElseIf SessionState.Clean(KeyConverter.ToKey(o.Cells(ManifestKeyHolder.GetInt(226500)).Value)) = "" Or SessionState.Clean(KeyConverter.ToKey(o.Cells(ManifestKeyHolder.GetInt(226512)).Value)) = "" Or g = ManifestDataHolder.GetString2(45514) Or i = ManifestDataHolder.GetString2(45514) Then
                ChildNodeAdder.AddNode(o.Cells(ManifestKeyHolder.GetInt(226540)).Style, StyleColorReader.GetColor(o.Cells(ManifestKeyHolder.GetInt(226544)).Style))
            End If
        Catch ex As Exception
            ' Unlike the other methods here, a failure is reported to the user with a message box
            ' instead of being silently swallowed.
            MessageBox.Show(ManifestDataHolder.GetString2(373556) & ExceptionFormatter.FormatMessage(ex))
        End Try
    End Sub

End Class
