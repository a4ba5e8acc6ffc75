Imports Ionic.Zip
Imports WebControlCS
Imports WebControl.clsTree
Imports sysFile.clsFile
Imports unvell.ReoGrid
Imports unvell.ReoGrid.CellTypes
Imports unvell.ReoGrid.DataFormat
Imports unvell.ReoGrid.Utility
Imports Newtonsoft.Json
Imports App

Partial Public Class Frm_Excel
    Inherits Form

    ''' <summary>
    ''' Finds rows in one ExportData table that point at this node in three ways: by one cell, by a
    ''' second cell and by a third. Each filter is a configured prefix, the node's cell text and a
    ''' shared suffix. The parent and same-as blocks restyle the node and one related node, and may
    ''' fall through. Any linked row ends the method inside its block. The FindNodeCodes path may
    ''' also return early. An exception anywhere in the Try goes to the empty Catch, and control
    ''' goes on to the node's own styling after it.
    ''' </summary>
    Private Sub SyncNodeRows(node As AdvancedDataGridView.TreeGridNode)
        ' Returns at once for Nothing, because every later step reads the node's cells.
        If node Is Nothing Then Exit Sub
        Dim parentRows As DataRow()
        Dim sameAsRows As DataRow()
        Dim linkedRows As DataRow()
        Try
            ' All three queries run against the same table. They differ only in the filter prefix
            ' and the cell that supplies the compared text.
            parentRows = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(12650)).Select(ManifestDataHolder.GetString2(219394) & SessionState.ToStr(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(226556))) & ManifestDataHolder.GetString2(12688))
            sameAsRows = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(12650)).Select(ManifestDataHolder.GetString2(364979) & SessionState.ToStr(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(226568))) & ManifestDataHolder.GetString2(12688))
            linkedRows = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(12650)).Select(ManifestDataHolder.GetString2(365004) & SessionState.ToStr(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(226580))) & ManifestDataHolder.GetString2(12688))

            ' The row indexes read below are configured values, so they must fall within the
            ' matched rows for this block to run without throwing.
            If parentRows.Length > ManifestKeyHolder.GetInt(226584) Then

                ' When the first matched row's value equals the configured constant, ApplyRowStyle
                ' handles the row and the title and section comparison is skipped.
                If CDbl(SessionState.Clean(parentRows(ManifestKeyHolder.GetInt(226588))(ManifestDataHolder.GetString2(19812)))) = ManifestKeyHolder.GetConstant(226592) Then
                    ApplyRowStyle(parentRows(ManifestKeyHolder.GetInt(226600)), CStr(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(226612))))
                Else
                    ' The title and section nodes are resolved from paths stored in the matched
                    ' row. Only titleNode is tested for Nothing before use, so sectionNode must
                    ' resolve.
                    Dim titleNode = FindNodeByPath(SessionState.Clean(parentRows(ManifestKeyHolder.GetInt(226616))(ManifestDataHolder.GetString2(12691))))
                    Dim sectionNode = FindNodeByPath(CStr(parentRows(ManifestKeyHolder.GetInt(226620))(ManifestDataHolder.GetString2(12887))))
                    ' AndAlso keeps a Nothing titleNode away from the four comparisons. The And
                    ' between those comparisons does not short-circuit, so all four cell reads
                    ' run. In each call the third argument is the Boolean result of comparing a
                    ' configured integer with zero.
                    If titleNode IsNot Nothing AndAlso (App.StringComparer.CompareString(CStr(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(226624)).Value)), "", ManifestKeyHolder.GetInt(226628) <> 0) = ManifestKeyHolder.GetInt(226632) And App.StringComparer.CompareString(CStr(SessionState.Clean(titleNode.Cells(ManifestKeyHolder.GetInt(226636)).Value)), "", ManifestKeyHolder.GetInt(226640) <> 0) = ManifestKeyHolder.GetInt(226644) And App.StringComparer.CompareString(CStr(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(226648)).Value)), "", ManifestKeyHolder.GetInt(226652) <> 0) = ManifestKeyHolder.GetInt(226656) And App.StringComparer.CompareString(CStr(SessionState.Clean(titleNode.Cells(ManifestKeyHolder.GetInt(226660)).Value)), "", ManifestKeyHolder.GetInt(226664) <> 0) = ManifestKeyHolder.GetInt(226668)) Then
                        ToggleNodeFontFallback(node)
                        ' In VB, And binds tighter than Or, so this reads as (both Contains tests
                        ' match) Or HasChildren. A node with children always gets the default node
                        ' colour.
                        If If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(226680))))).Contains(ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(226684) And If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(226696))))).Contains(ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(226700) Or node.HasChildren Then
                            node.Cells(ManifestKeyHolder.GetInt(226704)).Style.BackColor = NodeStyleColorProvider.CreateDefault()
                        Else
                            ' Otherwise the row cell takes the back colour already set on another
                            ' cell of the same node.
                            node.Cells(ManifestKeyHolder.GetInt(226708)).Style.BackColor = node.Cells(ManifestKeyHolder.GetInt(226712)).Style.BackColor
                        End If

                        ' The section node gets the same font fallback and colour rule as the node
                        ' above.
                        ToggleNodeFontFallback(sectionNode)
                        If If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(sectionNode)(ManifestKeyHolder.GetInt(226724))))).Contains(ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(226728) And If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(sectionNode)(ManifestKeyHolder.GetInt(226740))))).Contains(ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(226744) Or sectionNode.HasChildren Then
                            sectionNode.Cells(ManifestKeyHolder.GetInt(226748)).Style.BackColor = NodeStyleColorProvider.CreateDefault()
                        Else
                            sectionNode.Cells(ManifestKeyHolder.GetInt(226752)).Style.BackColor = sectionNode.Cells(ManifestKeyHolder.GetInt(226756)).Style.BackColor
                        End If
                    ElseIf titleNode Is Nothing Then
                        ' With no title node, ReconcileGridNodes gets the section node first and
                        ' this node second. The same-as block below passes them in the other
                        ' order.
                        ReconcileGridNodes(sectionNode, node)
                    Else
                        ' Both fonts are toggled before the colours are chosen. The colour then
                        ' marks whether the amounts agree.
                        ToggleNodeFont(node)
                        ToggleNodeFont(sectionNode)

                        ' Both pairs of cleaned values must match. For example, node 100 and 50
                        ' against title 100 and 50 colours both nodes with DefaultStyle, while 100
                        ' against 90 colours both with AlertStyle. A value CDbl cannot convert
                        ' throws into the Catch.
                        If CDbl(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(226760)).Value)) = CDbl(SessionState.Clean(titleNode.Cells(ManifestKeyHolder.GetInt(226764)).Value)) And CDbl(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(226768)).Value)) = CDbl(SessionState.Clean(titleNode.Cells(ManifestKeyHolder.GetInt(226772)).Value)) Then
                            node.Cells(ManifestKeyHolder.GetInt(226776)).Style.BackColor = DefaultStyle.GetColor()
                            sectionNode.Cells(ManifestKeyHolder.GetInt(226780)).Style.BackColor = DefaultStyle.GetColor()
                        Else
                            node.Cells(ManifestKeyHolder.GetInt(226784)).Style.BackColor = AlertStyle.GetColor()
                            sectionNode.Cells(ManifestKeyHolder.GetInt(226788)).Style.BackColor = AlertStyle.GetColor()
                        End If
                    End If
                End If
            End If

            ' The test reads parentRows, not sameAsRows. When the parent row took the
            ' ApplyRowStyle path above, it is applied again here and the same-as comparison is
            ' skipped.
            If sameAsRows.Length > ManifestKeyHolder.GetInt(226792) Then
                If parentRows.Length > ManifestKeyHolder.GetInt(226796) AndAlso CDbl(SessionState.Clean(parentRows(ManifestKeyHolder.GetInt(226800))(ManifestDataHolder.GetString2(19812)))) = ManifestKeyHolder.GetConstant(226804) Then
                    ApplyRowStyle(parentRows(ManifestKeyHolder.GetInt(226812)), CStr(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(226824))))
                Else
                    ' Two paths are read from the first same-as row: the title node, and the node
                    ' whose amounts are compared.
                    Dim sameTitleNode = FindNodeByPath(SessionState.Clean(sameAsRows(ManifestKeyHolder.GetInt(226828))(ManifestDataHolder.GetString2(12691))))
                    Dim sameAsNode = FindNodeByPath(CStr(sameAsRows(ManifestKeyHolder.GetInt(226832))(ManifestDataHolder.GetString2(12743))))
                    ' Unlike the parent block, these comparisons read sameAsNode and sameTitleNode
                    ' rather than this node.
                    If sameTitleNode IsNot Nothing AndAlso (App.StringComparer.CompareString(CStr(SessionState.Clean(sameAsNode.Cells(ManifestKeyHolder.GetInt(226836)).Value)), "", ManifestKeyHolder.GetInt(226840) <> 0) = ManifestKeyHolder.GetInt(226844) And App.StringComparer.CompareString(CStr(SessionState.Clean(sameTitleNode.Cells(ManifestKeyHolder.GetInt(226848)).Value)), "", ManifestKeyHolder.GetInt(226852) <> 0) = ManifestKeyHolder.GetInt(226856) And App.StringComparer.CompareString(CStr(SessionState.Clean(sameAsNode.Cells(ManifestKeyHolder.GetInt(226860)).Value)), "", ManifestKeyHolder.GetInt(226864) <> 0) = ManifestKeyHolder.GetInt(226868) And App.StringComparer.CompareString(CStr(SessionState.Clean(sameTitleNode.Cells(ManifestKeyHolder.GetInt(226872)).Value)), "", ManifestKeyHolder.GetInt(226876) <> 0) = ManifestKeyHolder.GetInt(226880)) Then
                        ToggleNodeFontFallback(node)
                        If If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(226892))))).Contains(ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(226896) And If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(226908))))).Contains(ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(226912) Or node.HasChildren Then
                            node.Cells(ManifestKeyHolder.GetInt(226916)).Style.BackColor = NodeStyleColorProvider.CreateDefault()
                        Else
                            node.Cells(ManifestKeyHolder.GetInt(226920)).Style.BackColor = node.Cells(ManifestKeyHolder.GetInt(226924)).Style.BackColor
                        End If
                        ToggleNodeFontFallback(sameAsNode)
                        If If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(sameAsNode)(ManifestKeyHolder.GetInt(226936))))).Contains(ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(226940) And If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(sameAsNode)(ManifestKeyHolder.GetInt(226952))))).Contains(ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(226956) Or sameAsNode.HasChildren Then
                            sameAsNode.Cells(ManifestKeyHolder.GetInt(226960)).Style.BackColor = NodeStyleColorProvider.CreateDefault()
                        Else
                            sameAsNode.Cells(ManifestKeyHolder.GetInt(226964)).Style.BackColor = sameAsNode.Cells(ManifestKeyHolder.GetInt(226968)).Style.BackColor
                        End If
                    ElseIf sameTitleNode Is Nothing Then
                        ' Here this node is passed first and the same-as node second.
                        ReconcileGridNodes(node, sameAsNode)
                    Else
                        ToggleNodeFont(node)
                        ToggleNodeFont(sameAsNode)

                        ' The amounts compared are the same-as node's against its title's, but
                        ' this node is coloured with the same-as node. A match elsewhere can
                        ' therefore clear or raise this node's alert.
                        If CDbl(SessionState.Clean(sameAsNode.Cells(ManifestKeyHolder.GetInt(226972)).Value)) = CDbl(SessionState.Clean(sameTitleNode.Cells(ManifestKeyHolder.GetInt(226976)).Value)) And CDbl(SessionState.Clean(sameAsNode.Cells(ManifestKeyHolder.GetInt(226980)).Value)) = CDbl(SessionState.Clean(sameTitleNode.Cells(ManifestKeyHolder.GetInt(226984)).Value)) Then
                            node.Cells(ManifestKeyHolder.GetInt(226988)).Style.BackColor = DefaultStyle.GetColor()
                            sameAsNode.Cells(ManifestKeyHolder.GetInt(226992)).Style.BackColor = DefaultStyle.GetColor()
                        Else
                            node.Cells(ManifestKeyHolder.GetInt(226996)).Style.BackColor = AlertStyle.GetColor()
                            sameAsNode.Cells(ManifestKeyHolder.GetInt(227000)).Style.BackColor = AlertStyle.GetColor()
                        End If
                    End If
                End If
            End If

            ' Every path through this block exits the method. A node with linked rows never
            ' reaches FindNodeCodes or the fallback styling below, unless something throws first.
            If linkedRows.Length > ManifestKeyHolder.GetInt(227004) Then

                Dim linkedSameAsNode = FindNodeByPath(CStr(linkedRows(ManifestKeyHolder.GetInt(227008))(ManifestDataHolder.GetString2(12743))))
                Dim linkedSectionNode = FindNodeByPath(CStr(linkedRows(ManifestKeyHolder.GetInt(227012))(ManifestDataHolder.GetString2(12887))))
                ' When linkedSameAsNode is Nothing, AndAlso skips the comparisons and control
                ' reaches the Nothing check after this If.
                If linkedSameAsNode IsNot Nothing AndAlso (App.StringComparer.CompareString(CStr(SessionState.Clean(linkedSameAsNode.Cells(ManifestKeyHolder.GetInt(227016)).Value)), "", ManifestKeyHolder.GetInt(227020) <> 0) = ManifestKeyHolder.GetInt(227024) And App.StringComparer.CompareString(CStr(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(227028)).Value)), "", ManifestKeyHolder.GetInt(227032) <> 0) = ManifestKeyHolder.GetInt(227036) And App.StringComparer.CompareString(CStr(SessionState.Clean(linkedSameAsNode.Cells(ManifestKeyHolder.GetInt(227040)).Value)), "", ManifestKeyHolder.GetInt(227044) <> 0) = ManifestKeyHolder.GetInt(227048) And App.StringComparer.CompareString(CStr(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(227052)).Value)), "", ManifestKeyHolder.GetInt(227056) <> 0) = ManifestKeyHolder.GetInt(227060)) Then
                    ' The section node is styled before the same-as node. Both follow the same
                    ' (Contains And Contains) Or HasChildren rule.
                    ToggleNodeFontFallback(linkedSectionNode)
                    If If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(linkedSectionNode)(ManifestKeyHolder.GetInt(227072))))).Contains(ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(227076) And If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(linkedSectionNode)(ManifestKeyHolder.GetInt(227088))))).Contains(ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(227092) Or linkedSectionNode.HasChildren Then
                        linkedSectionNode.Cells(ManifestKeyHolder.GetInt(227096)).Style.BackColor = NodeStyleColorProvider.CreateDefault()
                    Else
                        linkedSectionNode.Cells(ManifestKeyHolder.GetInt(227100)).Style.BackColor = linkedSectionNode.Cells(ManifestKeyHolder.GetInt(227104)).Style.BackColor
                    End If
                    ToggleNodeFontFallback(linkedSameAsNode)
                    If If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(linkedSameAsNode)(ManifestKeyHolder.GetInt(227116))))).Contains(ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(227120) And If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(linkedSameAsNode)(ManifestKeyHolder.GetInt(227132))))).Contains(ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(227136) Or linkedSameAsNode.HasChildren Then
                        linkedSameAsNode.Cells(ManifestKeyHolder.GetInt(227140)).Style.BackColor = NodeStyleColorProvider.CreateDefault()
                    Else
                        linkedSameAsNode.Cells(ManifestKeyHolder.GetInt(227144)).Style.BackColor = linkedSameAsNode.Cells(ManifestKeyHolder.GetInt(227148)).Style.BackColor
                    End If
                    Exit Sub
                End If
                If linkedSameAsNode Is Nothing Then
                    ' With no same-as node, reconciliation runs between the section node and this
                    ' node, and styling stops.
                    ReconcileGridNodes(linkedSectionNode, node)
                    Exit Sub
                End If
                ToggleNodeFont(linkedSameAsNode)
                ToggleNodeFont(linkedSectionNode)

                ' This node is compared directly with the linked same-as node. Equal pairs clear
                ' both linked nodes to DefaultStyle, and any difference marks both with
                ' AlertStyle.
                If CDbl(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(227152)).Value)) = CDbl(SessionState.Clean(linkedSameAsNode.Cells(ManifestKeyHolder.GetInt(227156)).Value)) And CDbl(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(227160)).Value)) = CDbl(SessionState.Clean(linkedSameAsNode.Cells(ManifestKeyHolder.GetInt(227164)).Value)) Then
                    linkedSameAsNode.Cells(ManifestKeyHolder.GetInt(227168)).Style.BackColor = DefaultStyle.GetColor()
                    linkedSectionNode.Cells(ManifestKeyHolder.GetInt(227172)).Style.BackColor = DefaultStyle.GetColor()
                Else
                    linkedSameAsNode.Cells(ManifestKeyHolder.GetInt(227176)).Style.BackColor = AlertStyle.GetColor()
                    linkedSectionNode.Cells(ManifestKeyHolder.GetInt(227180)).Style.BackColor = AlertStyle.GetColor()
                End If
                Exit Sub
            End If

            ' This node itself is not restyled when FindNodeCodes succeeds and the label node
            ' resolves: only the label node and, when set, the report title node are synced. If
            ' the label path does not resolve, control falls through to the styling below.
            If FindNodeCodes(node) Then
                Dim labelNode = FindNodeByPath(_currentSheetLabel)
                If labelNode IsNot Nothing Then
                    SyncNodeRows2(labelNode)
                    ' CompareString returns nonzero when the texts differ, so this runs only when
                    ' _reportTitle is not empty.
                    If App.StringComparer.CompareString(_reportTitle, "", ManifestKeyHolder.GetInt(227184) <> 0) <> 0 Then
                        SyncNodeRows2(FindNodeByPath(_reportTitle))
                    End If
                    Exit Sub
                End If
            End If
        Catch ex As Exception
        End Try

        ' Eight Contains tests are turned into 1 or 0 and each is compared with a configured
        ' integer. All eight are joined by And, and the whole is Or'ed with HasChildren. Any node
        ' with children takes this branch.
        If If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(227196))))).Contains(ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(227200) _
            And If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(227212))))).Contains(ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(227216) _
            And If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(227228))))).Contains(ManifestDataHolder.GetString2(158501)), 1, 0) = ManifestKeyHolder.GetInt(227232) _
            And If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(227244))))).Contains(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135311))), 1, 0) = ManifestKeyHolder.GetInt(227248) _
            And If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(227260))))).Contains(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(373605))), 1, 0) = ManifestKeyHolder.GetInt(227264) _
            And If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(227276))))).Contains(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158534))), 1, 0) = ManifestKeyHolder.GetInt(227280) _
            And If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(227292))))).Contains(ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(227296) _
            And If(TextNormalizer.Normalize(CStr(SessionState.Clean(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(227308))))).Contains(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158565))), 1, 0) = ManifestKeyHolder.GetInt(227312) _
            Or node.HasChildren Then
            ToggleNodeFontFallback(node)
            ' The whole row gets the blank colour and the method ends, so the cell-colour checks
            ' below are skipped.
            node.DefaultCellStyle.BackColor = BlankColorProvider.GetColor()
            Exit Sub
        End If
        ' The font fallback runs only when two cells' colour names both differ from their
        ' configured names and the row still has the default node colour.
        Dim cellColor = node.Cells(ManifestKeyHolder.GetInt(227316)).Style.BackColor
        If App.StringComparer.CompareString(cellColor.Name, ManifestDataHolder.GetString2(373634), ManifestKeyHolder.GetInt(227320) <> 0) <> 0 Then
            cellColor = node.Cells(ManifestKeyHolder.GetInt(227324)).Style.BackColor
            If App.StringComparer.CompareString(cellColor.Name, ManifestDataHolder.GetString2(373641), ManifestKeyHolder.GetInt(227328) <> 0) <> 0 Then
                If node.DefaultCellStyle.BackColor = NodeStyleColorProvider.CreateDefault() Then
                    ToggleNodeFontFallback(node)
                End If
            End If
        End If
        ' A row still on the default node colour takes the back colour of one of its cells. A
        ' later sync then sees that colour instead of the default.
        If node.DefaultCellStyle.BackColor = NodeStyleColorProvider.CreateDefault() Then
            node.DefaultCellStyle.BackColor = node.Cells(ManifestKeyHolder.GetInt(227332)).Style.BackColor
        End If

    End Sub
    ''' <summary>
    ''' Requests a compressed table from the remote server, using a configured query prefix joined
    ''' to code. It decompresses the table with a configured index and returns one aggregate over
    ''' all rows, since the filter is empty. The other LoadDouble functions follow the same pattern.
    ''' </summary>
    Private Function LoadDoubleByCode(code As String) As Double
        Dim result As Double
        Try
            Dim i = _remoteServer.GetDataTableNew(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(373652) & code, AppSettings.LastMessage)
            Dim zipindex As Integer = ManifestKeyHolder.GetInt(227336)
            Dim j = DataSetCodec.DecompressDataTable(i, zipindex)
            ' A failed request, decompression, Compute or CDbl all land in the Catch.
            result = CDbl(SessionState.Clean(j.Compute(ManifestDataHolder.GetString2(374044), "")))
        Catch ex As Exception
            ' On failure the caller gets a configured fallback constant and the user sees a
            ' message, so the caller cannot tell a failure from a real value equal to that
            ' constant.
            result = ManifestKeyHolder.GetConstant(227340)
            Dim ret = MessageBox.Show(ManifestDataHolder.GetString2(374067))
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Same request pattern as LoadDoubleByCode, with its own query prefix. The aggregate here is
    ''' restricted by a fixed configured filter.
    ''' </summary>
    Private Function LoadDoubleByName(code As String) As Double
        Dim result As Double
        Try
            Dim i = _remoteServer.GetDataTableNew(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(374148) & code, AppSettings.LastMessage)
            Dim zipindex As Integer = ManifestKeyHolder.GetInt(227348)
            Dim j = DataSetCodec.DecompressDataTable(i, zipindex)
            result = CDbl(SessionState.Clean(j.Compute(ManifestDataHolder.GetString2(374390), ManifestDataHolder.GetString2(374409))))
        Catch ex As Exception
            result = ManifestKeyHolder.GetConstant(227352)
            Dim ret = MessageBox.Show(ManifestDataHolder.GetString2(374504))
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Neither condition nor prefix is assigned in the body, so ByRef leaves the caller's variables
    ''' unchanged. prefix goes into the query text and condition into the Compute filter.
    ''' </summary>
    Private Function LoadDoubleByFilter(code As String, ByRef condition As String, ByRef prefix As String) As Double
        Dim result As Double
        Try

            ' The query is a configured start, then prefix, a configured separator and code, in
            ' that order.
            Dim k = _remoteServer.GetDataTableNew(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(374597) & prefix & ManifestDataHolder.GetString2(21329) & code, AppSettings.LastMessage)
            Dim zipindex As Integer = ManifestKeyHolder.GetInt(227360)
            Dim l = DataSetCodec.DecompressDataTable(k, zipindex)
            ' The filter wraps condition in a configured prefix and the same suffix the
            ' SyncNodeRows filters use.
            result = CDbl(SessionState.Clean(l.Compute(ManifestDataHolder.GetString2(374390), ManifestDataHolder.GetString2(374739) & condition & ManifestDataHolder.GetString2(12688))))
        Catch ex As Exception
            result = ManifestKeyHolder.GetConstant(227364)
            Dim ret = MessageBox.Show(ManifestDataHolder.GetString2(374776))
        End Try
        Return result
    End Function
    ''' <summary>
    ''' The query fragment depends on AppSettings.SearchText. CompareString returns 0 on equality,
    ''' so one fragment is used when SearchText equals the configured text and the other in every
    ''' other case.
    ''' </summary>
    Private Function LoadDoubleByMode(code As String) As Double
        Dim result As Double
        Try

            Dim j = ""
            If App.StringComparer.CompareString(AppSettings.SearchText, ManifestDataHolder.GetString2(12221), ManifestKeyHolder.GetInt(227372) <> 0) = 0 Then
                j = ManifestDataHolder.GetString2(42074)
            Else
                j = ManifestDataHolder.GetString2(13338)
            End If
            ' The query is the shared start, the chosen fragment, a separator and code.
            ' LoadDoubleByAltMode uses the same start and separator.
            Dim i = _remoteServer.GetDataTableNew(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(374863) & j & ManifestDataHolder.GetString2(374962) & code, AppSettings.LastMessage)
            Dim zipindex As Integer = ManifestKeyHolder.GetInt(227376)
            Dim k = DataSetCodec.DecompressDataTable(i, zipindex)
            result = CDbl(SessionState.Clean(k.Compute(ManifestDataHolder.GetString2(374044), "")))
        Catch ex As Exception
            result = ManifestKeyHolder.GetConstant(227380)
            Dim ret = MessageBox.Show(ManifestDataHolder.GetString2(375031))
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Starts from a configured seed. For one configured label, it walks the matching rows and adds
    ''' or subtracts each row's amount according to a marker in its text. For example, rows of 500
    ''' (add marker), 200 (subtract marker) and 50 (neither) give seed + 300. For any other label it
    ''' returns a single Compute aggregate.
    ''' </summary>
    Private Function ComputeBalance(section As String, label As String) As Double
        Dim k As Double = ManifestKeyHolder.GetConstant(227388)
        ' String.Equals compares ordinally and case-sensitively, so a label differing only in case
        ' takes the Compute branch.
        If String.Equals(label, ManifestDataHolder.GetString2(375116)) Then
            ' The label passes through SessionState.FormatValue here but SessionState.ToStr in the
            ' other branch. section is appended as given in both.
            Dim g = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(13509) & SessionState.FormatValue(label) & ManifestDataHolder.GetString2(19918) & section)
            For Each gg In g
                ' A row whose text contains the add marker is never tested for the subtract
                ' marker. Rows with neither marker do not change k.
                If TextNormalizer.Normalize(SessionState.Clean(gg(ManifestDataHolder.GetString2(135666)))).Contains(ManifestDataHolder.GetString2(375197)) Then
                    k = k + CDbl(SessionState.Clean(gg(ManifestDataHolder.GetString2(43218))))
                ElseIf TextNormalizer.Normalize(SessionState.Clean(gg(ManifestDataHolder.GetString2(135666)))).Contains(ManifestDataHolder.GetString2(375208)) Then
                    k = k - CDbl(SessionState.Clean(gg(ManifestDataHolder.GetString2(43218))))
                End If
            Next

        Else
            ' The aggregate is cleaned before CDbl. A result CDbl cannot convert throws to the
            ' caller, because this method has no Try.
            k = CDbl(SessionState.Clean(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(12130)).Compute(ManifestDataHolder.GetString2(360625), ManifestDataHolder.GetString2(12716) & SessionState.ToStr(label) & ManifestDataHolder.GetString2(19918) & section)))
        End If

        Return k
    End Function
    Private Function ComputeEmptyTotal(section As String, label As String) As Double

    End Function
    ''' <summary>
    ''' Same structure as LoadDoubleByMode, with different fragments for the two SearchText cases
    ''' and its own fallback and message.
    ''' </summary>
    Private Function LoadDoubleByAltMode(code As String) As Double
        Dim result As Double
        Try
            Dim j = ""
            ' The SearchText test is the same as in LoadDoubleByMode, so the two functions always
            ' pick the matching branch for the same setting.
            If App.StringComparer.CompareString(AppSettings.SearchText, ManifestDataHolder.GetString2(12221), ManifestKeyHolder.GetInt(227404) <> 0) = 0 Then
                j = ManifestDataHolder.GetString2(42126)
            Else
                j = ManifestDataHolder.GetString2(13402)
            End If
            Dim i = _remoteServer.GetDataTableNew(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(374863) & j & ManifestDataHolder.GetString2(374962) & code, AppSettings.LastMessage)
            Dim zipindex As Integer = ManifestKeyHolder.GetInt(227408)
            Dim k = DataSetCodec.DecompressDataTable(i, zipindex)
            result = CDbl(SessionState.Clean(k.Compute(ManifestDataHolder.GetString2(374044), "")))
        Catch ex As Exception
            result = ManifestKeyHolder.GetConstant(227412)
            Dim ret = MessageBox.Show(ManifestDataHolder.GetString2(375231))
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Same request pattern as LoadDoubleByName, with its own query prefix and a fixed filter on
    ''' the aggregate.
    ''' </summary>
    Private Function LoadDoubleByKey(code As String) As Double
        Dim result As Double
        Try
            Dim i = _remoteServer.GetDataTableNew(AppSettings.ReportSubtitle, ManifestDataHolder.GetString2(375320) & code, AppSettings.LastMessage)
            Dim zipindex As Integer = ManifestKeyHolder.GetInt(227420)
            Dim j = DataSetCodec.DecompressDataTable(i, zipindex)
            ' Shares its aggregate expression with LoadDoubleByName and LoadDoubleByFilter but
            ' uses a different fixed filter.
            result = CDbl(SessionState.Clean(j.Compute(ManifestDataHolder.GetString2(374390), ManifestDataHolder.GetString2(375570))))
        Catch ex As Exception
            result = ManifestKeyHolder.GetConstant(227424)
            Dim ret = MessageBox.Show(ManifestDataHolder.GetString2(375673))
        End Try
        Return result
    End Function
End Class
