Imports System.IO
Imports System.Text
Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_CustomCalNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds one node under nodecurrent for each child row of drCurrent found in dtChildData, then
    ''' recurses into each new node. The hashtables must already exist, since their indexer is used
    ''' on a Nothing reference otherwise, and that exception is silently caught.
    ''' </summary>
    Private Sub AddTaxonomyRow(ByVal drCurrent As DataRow, ByVal nodecurrent As TreeGridNode, ByVal dtChildData As DataTable, Optional ByVal strparentId As String = "", Optional ByVal nLevel As Integer = 0)
        Try
            Dim dr() As DataRow

            ' With no strparentId the filter is a lookup prefix plus drCurrent's key column.
            ' Otherwise strparentId is spliced in as well. Both filters use the same sort string,
            ' so children come back in a fixed order.
            If strparentId = "" Then
                dr = dtChildData.Select(ManifestDataHolder.GetString2(26021) & drCurrent(ManifestDataHolder.GetString2(26016)), ManifestDataHolder.GetString2(128608))
            Else
                dr = dtChildData.Select(ManifestDataHolder.GetString2(219526) & strparentId & ManifestDataHolder.GetString2(536860) & drCurrent(ManifestDataHolder.GetString2(26016)), ManifestDataHolder.GetString2(128608))
            End If

            ' Each row has its own Try, so an exception in one child skips only that child and its
            ' subtree, and the siblings still load.
            For Each rowNext As DataRow In dr
                Try
                    Dim isHasDimMember As Boolean = False
                    ' isHasDimMember becomes True only when the normalized column text contains
                    ' none of the seven lookup markers. Or, not OrElse, is used, so all seven
                    ' Contains calls always run.
                    If Not (StringMatcher.Contains(TextNormalizer.Normalize(CStr(SessionState.Clean(rowNext(ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(129509)) Or
                        StringMatcher.Contains(TextNormalizer.Normalize(CStr(SessionState.Clean(rowNext(ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158472)) Or
                        StringMatcher.Contains(TextNormalizer.Normalize(CStr(SessionState.Clean(rowNext(ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158501)) Or
                        StringMatcher.Contains(TextNormalizer.Normalize(CStr(SessionState.Clean(rowNext(ManifestDataHolder.GetString2(79519))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135311))) Or
                        StringMatcher.Contains(TextNormalizer.Normalize(CStr(SessionState.Clean(rowNext(ManifestDataHolder.GetString2(79519))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135176))) Or
                        StringMatcher.Contains(TextNormalizer.Normalize(CStr(SessionState.Clean(rowNext(ManifestDataHolder.GetString2(79519))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158534))) Or
                        StringMatcher.Contains(TextNormalizer.Normalize(CStr(SessionState.Clean(rowNext(ManifestDataHolder.GetString2(79519))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158565)))) Then
                        isHasDimMember = True
                        ' A flagged row is dropped outright only when all four tests hold: the
                        ' match count in the other table is not below the ManifestKeyHolder
                        ' threshold, the formatted numeric column differs from the constant, the
                        ' normalized column differs from the lookup string, and the eighth marker
                        ' is absent. If any one test fails, the row stays and is judged again
                        ' after recursion.
                        If Not (_voucherDataSet.Tables(ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(26326) & CStr(SessionState.Clean(rowNext(ManifestDataHolder.GetString2(26016))))).Length < ManifestKeyHolder.GetInt(436460)) And
                            Not (NumberConverter.Format(SessionState.Clean(rowNext(ManifestDataHolder.GetString2(128456)))) = ManifestKeyHolder.GetConstant(436468)) And
                            CStr(TextNormalizer.Normalize(SessionState.Clean(rowNext(ManifestDataHolder.GetString2(219576))))) <> ManifestDataHolder.GetString2(19952) And
                            Not StringMatcher.Contains(TextNormalizer.Normalize(CStr(SessionState.Clean(rowNext(ManifestDataHolder.GetString2(79519))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(213846))) Then
                            Continue For
                        End If
                    End If

                    ' _lastParentKey keeps the last non-blank value it has seen. A row with a
                    ' blank value therefore records whatever an earlier sibling or a deeper call
                    ' left behind.
                    If CStr(SessionState.Clean(rowNext(ManifestDataHolder.GetString2(157765)))) <> "" Then
                        _lastParentKey = CStr(rowNext(ManifestDataHolder.GetString2(157765)))
                    End If

                    ' Adds a blank child, then takes the new node by an index derived from the
                    ' child count.
                    nodecurrent.Nodes.Add("")
                    Dim node As TreeGridNode = nodecurrent.Nodes(nodecurrent.Nodes.Count - ManifestKeyHolder.GetInt(436496))
                    Dim taxname As String = CStr(rowNext(ManifestDataHolder.GetString2(21130)))
                    ' For rows whose normalized column equals the value tested in the skip rule,
                    ' _parentName is remembered and taxname is cut to the text after the
                    ' separator. If the separator is missing, IndexOf returns -1 and the cut
                    ' starts from that base.
                    If TextNormalizer.Normalize(CStr(SessionState.Clean(rowNext(ManifestDataHolder.GetString2(219576))))) = ManifestDataHolder.GetString2(19952) Then
                        _parentName = CStr(rowNext(ManifestDataHolder.GetString2(27604)))
                        taxname = CStr(taxname.Substring(taxname.IndexOf(ManifestDataHolder.GetString2(26361)) + ManifestKeyHolder.GetInt(436504)))
                    End If
                    node.Cells(ManifestKeyHolder.GetInt(436508)).Value = taxname
                    NodeTagSetter.SetTag(node, ListFactory.CreateStyle())

                    Dim args As Object()
                    Dim copyBack As Boolean()

                    ' CallMember invokes a member, named by a lookup string, on the node's cells.
                    ' args(0) is written back into the row column only when copyBack(0) is still
                    ' True after the call.
                    args = New Object() {rowNext(ManifestDataHolder.GetString2(26016))}
                    copyBack = New Boolean() {True}
                    MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, True)
                    If copyBack(0) Then
                        rowNext(ManifestDataHolder.GetString2(26016)) = args(0)
                    End If

                    ' This inner Try keeps a failed cell update from stopping the recursion and
                    ' bookkeeping that follow.
                    Dim value As String = CStr(rowNext(ManifestDataHolder.GetString2(21113)))
                    Try
                        node.Cells(ManifestKeyHolder.GetInt(436544)).Value = taxname
                        ' When the other table has rows matching value, the second call receives a
                        ' cleaned copy of the column with no copy-back. Otherwise the raw column
                        ' is passed with copy-back, so the row itself may be updated.
                        If _voucherDataSet.Tables(ManifestDataHolder.GetString2(218055)).Select(ManifestDataHolder.GetString2(218078) & SessionState.ToStr(value) & ManifestDataHolder.GetString2(12688)).Length > ManifestKeyHolder.GetInt(436548) Then
                            args = New Object() {value}
                            copyBack = New Boolean() {True}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, True)
                            If copyBack(0) Then
                                value = CStr(args(0))
                            End If

                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), New Object() {SessionState.Clean(rowNext(ManifestDataHolder.GetString2(128439)))}, Nothing, Nothing, Nothing, True)
                        Else
                            args = New Object() {value}
                            copyBack = New Boolean() {True}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(218048), args, Nothing, Nothing, copyBack, True)
                            If copyBack(0) Then
                                value = CStr(args(0))
                            End If

                            args = New Object() {rowNext(ManifestDataHolder.GetString2(128439))}
                            copyBack = New Boolean() {True}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, True)
                            If copyBack(0) Then
                                rowNext(ManifestDataHolder.GetString2(128439)) = args(0)
                            End If
                        End If

                        ' Two recognized normalized values are replaced by fixed lookup strings.
                        ' Any other value is passed through as it is, with copy-back into the row.
                        If TextNormalizer.Normalize(CStr(SessionState.Clean(rowNext(ManifestDataHolder.GetString2(218176))))) = ManifestDataHolder.GetString2(218199) Then
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218210)}, Nothing, Nothing, Nothing, True)
                        ElseIf TextNormalizer.Normalize(CStr(SessionState.Clean(rowNext(ManifestDataHolder.GetString2(218176))))) = ManifestDataHolder.GetString2(218215) Then
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218228)}, Nothing, Nothing, Nothing, True)
                        Else
                            args = New Object() {rowNext(ManifestDataHolder.GetString2(218176))}
                            copyBack = New Boolean() {True}
                            MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, True)
                            If copyBack(0) Then
                                rowNext(ManifestDataHolder.GetString2(218176)) = args(0)
                            End If
                        End If
                    Catch ex As Exception
                    End Try

                    ' The recursion always passes an empty strparentId, so only the first level
                    ' can use the filter that includes a parent id. _nodeSequence is passed as
                    ' nLevel.
                    AddTaxonomyRow(rowNext, node, dtChildData, "", _nodeSequence)
                    ' The checks run after recursion, so HasChildren reflects the descendants that
                    ' survived. Nodes with children get the default style and are recorded.
                    If node.HasChildren Then
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), NodeStyleColorProvider.CreateDefault())
                        ' The Hashtable indexer returns Nothing for an absent key, so the entry is
                        ' added only when the looked-up key is new and the first node seen for a
                        ' code wins. Add throws on a key already present, and the row Catch would
                        ' swallow that.
                        If _parentNodePaths(CStr(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(436736)))) Is Nothing Then
                            _parentNodePaths.Add(CStr(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(436748))), tgv_taxonomy.FullIndexPath(node))
                        End If
                        If _nodeIndexByCode(CStr(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(436760)))) Is Nothing Then
                            _nodeIndexByCode.Add(CStr(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(436772))), _lastParentKey)
                        End If
                    ElseIf isHasDimMember Then
                        ' A flagged row that ended up with no children is removed again. Flagged
                        ' rows therefore stay only as parents of kept descendants.
                        nodecurrent.Nodes.Remove(node)
                    Else
                        ' Unflagged leaf nodes are recorded under the same first-wins rule as
                        ' parent nodes.
                        If _parentNodePaths(CStr(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(436784)))) Is Nothing Then
                            _parentNodePaths.Add(CStr(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(436796))), tgv_taxonomy.FullIndexPath(node))
                        End If
                        If _nodeIndexByCode(CStr(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(436808)))) Is Nothing Then
                            _nodeIndexByCode.Add(CStr(NodeAccessor.GetCells(node)(ManifestKeyHolder.GetInt(436820))), _lastParentKey)
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Public entry point that rebuilds the whole tree. It must run before AddTaxonomyRow, because
    ''' it creates the hashtables that method adds to.
    ''' </summary>
    Public Sub FillTaxonomyTree()
        ' Prepares _taxonomyTable before rows are appended to it.
        CreateTaxonomyTable()
        ' The hashtables are recreated, but _nodeSequence is not reset, so a second fill keeps
        ' numbering from where the first stopped.
        tgv_taxonomy.Nodes.Clear()
        _parentNodePaths = New Hashtable
        _nodeIndexByCode = New Hashtable
        ' Each row returned by the fixed filter becomes a root node. A per-root Try means a bad
        ' row skips only that root.
        For Each drMenu As DataRow In _voucherDataSet.Tables(ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(368395))
            Try
                ' A fresh buffer per root means the log written later holds only what this root's
                ' subtree appended.
                _logBuffer = New StringBuilder
                tgv_taxonomy.Nodes.Add("")
                Dim node As TreeGridNode = tgv_taxonomy.Nodes(ManifestKeyHolder.GetInt(436832))
                ' _nodeSequence is incremented here and then stored as the first value of the new
                ' _taxonomyTable row.
                _nodeSequence += ManifestKeyHolder.GetInt(436836)
                ' CInt throws on a DBNull key. The root's node has already been added at that
                ' point, so it stays blank in the tree while the rest of the root is skipped.
                _taxonomyTable.Rows.Add(_nodeSequence, CInt(drMenu(ManifestDataHolder.GetString2(26016))), ManifestKeyHolder.GetInt(436856), CInt(drMenu(ManifestDataHolder.GetString2(128536))), drMenu(ManifestDataHolder.GetString2(21130)),
                    ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), ManifestKeyHolder.GetInt(436896))
                NodeTagSetter.SetTag(node, ListFactory.CreateStyle())

                Dim args As Object()
                Dim copyBack As Boolean()

                ' Same copy-back pattern as for child rows: the root row's key column is refreshed
                ' only when copyBack(0) stays True.
                args = New Object() {drMenu(ManifestDataHolder.GetString2(26016))}
                copyBack = New Boolean() {True}
                MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, True)
                If copyBack(0) Then
                    drMenu(ManifestDataHolder.GetString2(26016)) = args(0)
                End If

                ' Same three-way mapping as for child rows, so root nodes and child nodes show the
                ' same replacement strings.
                If TextNormalizer.Normalize(CStr(SessionState.Clean(drMenu(ManifestDataHolder.GetString2(218176))))) = ManifestDataHolder.GetString2(218199) Then
                    MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218210)}, Nothing, Nothing, Nothing, True)
                ElseIf TextNormalizer.Normalize(CStr(SessionState.Clean(drMenu(ManifestDataHolder.GetString2(218176))))) = ManifestDataHolder.GetString2(218215) Then
                    MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), New Object() {ManifestDataHolder.GetString2(218228)}, Nothing, Nothing, Nothing, True)
                Else
                    args = New Object() {drMenu(ManifestDataHolder.GetString2(218176))}
                    copyBack = New Boolean() {True}
                    MemberInvoker.CallMember(NodeAccessor.GetCells(node), Nothing, ManifestDataHolder.GetString2(32923), args, Nothing, Nothing, copyBack, True)
                    If copyBack(0) Then
                        drMenu(ManifestDataHolder.GetString2(218176)) = args(0)
                    End If
                End If

                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), NodeStyleColorProvider.CreateDefault())
                ' A failure to set the name cell is ignored separately, so the image index and the
                ' child loading still run.
                Try
                    node.Cells(ManifestKeyHolder.GetInt(436996)).Value = drMenu(ManifestDataHolder.GetString2(21130))
                Catch ex As Exception
                End Try
                node.ImageIndex = ManifestKeyHolder.GetInt(437000)
                ' Children are loaded through AddLeafTaxonomyRow, using the same source table, a
                ' lookup string as the parent id and a ManifestKeyHolder level.
                AddLeafTaxonomyRow(drMenu, node, _voucherDataSet.Tables(ManifestDataHolder.GetString2(20559)), ManifestDataHolder.GetString2(392415), ManifestKeyHolder.GetInt(437004))
                ' The buffer is written out only when its cleaned text differs from the lookup
                ' string. StreamWriter is opened with append True, so each root adds to the same
                ' file under the base path.
                If CStr(SessionState.Clean(_logBuffer.ToString())) <> ManifestDataHolder.GetString2(45514) Then
                    Dim sw2 As StreamWriter = New StreamWriter(AppPaths2.GetBasePath() & ManifestDataHolder.GetString2(367907), True)
                    sw2.WriteLine(_logBuffer.ToString())
                    sw2.Flush()
                    sw2.Close()
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

End Class
