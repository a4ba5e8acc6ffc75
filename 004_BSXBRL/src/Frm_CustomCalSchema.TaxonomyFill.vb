' Builds the rows of the taxonomy tree grid from schema data tables. FillTaxonomyTree clears the
' grid, recreates the two lookup hashtables and adds one top-level node per selected row.
' AddChildNodes recursively adds child rows found by filtering a mapping table on the current
' row's key. Both methods share form fields: _rowCounter, _currentNodeName and _currentParentCode
' carry values across rows and recursion levels. _hashtable3 and _expandedNodes map each kept
' node's key cell to its index path and to the current node name. AddChildNodes only adds to those
' hashtables, so they must already exist, as FillTaxonomyTree leaves them.
Imports AdvancedDataGridView
Imports System.Data.SqlClient
Imports System.Text
Imports unvell
Imports App
Partial Public Class Frm_CustomCalSchema
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recursively adds under ParentNode every dtPMap row that the filter links to CurRow's key
    ''' column, applying a skip rule and a removal rule to each one. Reporttp only changes the
    ''' filter at this level, and every exception is swallowed, so a failure ends the walk quietly.
    ''' </summary>
    Private Sub AddChildNodes(ByVal CurRow As DataRow, ByVal ParentNode As AdvancedDataGridView.TreeGridNode, ByVal dtPMap As DataTable, Optional ByVal Reporttp As String = "", Optional ByVal lvl As Integer = 0)
        Try
            Dim drow As DataRow()
            ' Without a report type, the filter is just a prefix plus CurRow's key. With one,
            ' Reporttp is spliced in before the key. Both forms use the same sort expression,
            ' which fixes the order in which children are added.
            If Reporttp = "" Then
                drow = dtPMap.Select(CStr(ManifestDataHolder.GetString2(26021) & CurRow(ManifestDataHolder.GetString2(26016))), ManifestDataHolder.GetString2(128608))
            Else
                drow = dtPMap.Select(CStr(ManifestDataHolder.GetString2(219526) & Reporttp & ManifestDataHolder.GetString2(536860) & CurRow(ManifestDataHolder.GetString2(26016))), ManifestDataHolder.GetString2(128608))
            End If
            ' Each child row has its own Try, so an exception skips only that row. Because the
            ' node is added before most of the work, a failure can leave an empty or half-filled
            ' node in place.
            For Each dr As DataRow In drow
                Try
                    ' stopchll starts at a constant default and is only reassigned when the
                    ' compound test below holds. It later decides whether a childless node is
                    ' removed.
                    Dim stopchll As Boolean = CBool(ManifestKeyHolder.GetInt(424184))
                    ' VB's And does not short-circuit, so all seven substring tests on the same
                    ' column are evaluated every time. Each result must equal its own constant
                    ' flag for the branch to run.
                    If (StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dr(ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(129509)) = CBool(ManifestKeyHolder.GetInt(424188))) And _
                       (StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dr(ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158472)) = CBool(ManifestKeyHolder.GetInt(424192))) And _
                       (StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dr(ManifestDataHolder.GetString2(79519))))), ManifestDataHolder.GetString2(158501)) = CBool(ManifestKeyHolder.GetInt(424196))) And _
                       (StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dr(ManifestDataHolder.GetString2(79519))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135311))) = CBool(ManifestKeyHolder.GetInt(424200))) And _
                       (StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dr(ManifestDataHolder.GetString2(79519))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(135176))) = CBool(ManifestKeyHolder.GetInt(424204))) And _
                       (StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dr(ManifestDataHolder.GetString2(79519))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158534))) = CBool(ManifestKeyHolder.GetInt(424208))) And _
                       (StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dr(ManifestDataHolder.GetString2(79519))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(158565))) = CBool(ManifestKeyHolder.GetInt(424212))) Then
                        stopchll = CBool(ManifestKeyHolder.GetInt(424216))
                        ' Inside that branch, the row is dropped entirely before any node is
                        ' created when all four hold: a match count in the shared dataset table
                        ' compared with a constant, a formatted number compared with a constant, a
                        ' column differing from a fixed string, and one more substring test.
                        If ((_dataSet.Tables(ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(26326) & StringConverter2.AsString(SessionState.Clean(dr(ManifestDataHolder.GetString2(26016))))).Length < ManifestKeyHolder.GetInt(424220)) = CBool(ManifestKeyHolder.GetInt(424224))) And _
                           ((NumberConverter.Format(SessionState.Clean(dr(ManifestDataHolder.GetString2(128456)))) = ManifestKeyHolder.GetConstant(424228)) = CBool(ManifestKeyHolder.GetInt(424236))) And _
                           (StringConverter2.AsString(TextNormalizer.Normalize(SessionState.Clean(dr(ManifestDataHolder.GetString2(219576))))) <> ManifestDataHolder.GetString2(19952)) And _
                           (StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dr(ManifestDataHolder.GetString2(79519))))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(213846))) = CBool(ManifestKeyHolder.GetInt(424248))) Then
                            Continue For
                        End If
                    End If
                    Dim boolcheck As Boolean = StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(dr(ManifestDataHolder.GetString2(21130)))), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(459326)))
                    ' _currentNodeName is a form field updated only by non-empty values. A row
                    ' with an empty value therefore inherits the name from the last non-empty row
                    ' seen, even across recursion levels.
                    If StringConverter2.AsString(SessionState.Clean(dr(ManifestDataHolder.GetString2(157765)))) <> "" Then
                        _currentNodeName = CStr(dr(ManifestDataHolder.GetString2(157765)))
                    End If
                    ' The new node is then re-fetched by an offset from the end of the collection,
                    ' and that node is the one filled in.
                    Dim chnode As TreeGridNode = ParentNode.Nodes.Add("")
                    chnode = ParentNode.Nodes.Item(ParentNode.Nodes.Count - ManifestKeyHolder.GetInt(424256))
                    Dim strNdnme As String = CStr(dr(ManifestDataHolder.GetString2(21130)))
                    ' For rows whose normalized type column equals the fixed string, the row's
                    ' code is stored in _currentParentCode. The display name is cut to the text
                    ' after a marker.
                    If TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dr(ManifestDataHolder.GetString2(219576))))) = ManifestDataHolder.GetString2(19952) Then
                        _currentParentCode = CStr(dr(ManifestDataHolder.GetString2(27604)))
                        ' If the marker is found at index 5, the kept text starts at index 5 plus
                        ' the offset constant. If the marker is absent, IndexOf returns -1, so the
                        ' cut starts at the offset minus one.
                        strNdnme = StringConverter2.AsString(strNdnme.Substring(strNdnme.IndexOf(ManifestDataHolder.GetString2(26361)) + ManifestKeyHolder.GetInt(424264)))
                    End If

                    chnode.Cells.Item(ManifestKeyHolder.GetInt(424268)).Value = strNdnme

                    NodeTagSetter.SetTag(chnode, ListFactory.CreateStyle())
                    CallByName(NodeAccessor.GetCells(chnode), ManifestDataHolder.GetString2(218048), CallType.Method, dr(ManifestDataHolder.GetString2(26016)))

                    Dim sf_nme As String = CStr(dr(ManifestDataHolder.GetString2(21113)))
                    ' Errors in this block are swallowed separately, so the child still gets
                    ' recursed into and registered even if filling these cells fails.
                    Try
                        chnode.Cells.Item(ManifestKeyHolder.GetInt(424304)).Value = strNdnme

                        ' Both branches pass sf_nme, then the column value. The only difference is
                        ' that the branch taken when the lookup table has matching rows cleans the
                        ' value first.
                        If _dataSet.Tables(ManifestDataHolder.GetString2(218055)).Select(ManifestDataHolder.GetString2(218078) & SessionState.ToStr(sf_nme) & ManifestDataHolder.GetString2(12688)).Length > ManifestKeyHolder.GetInt(424308) Then
                            Dim dr_ol As DataRow = _dataSet.Tables(ManifestDataHolder.GetString2(218055)).Select(ManifestDataHolder.GetString2(218078) & SessionState.ToStr(sf_nme) & ManifestDataHolder.GetString2(12688))(ManifestKeyHolder.GetInt(424312))
                            CallByName(NodeAccessor.GetCells(chnode), ManifestDataHolder.GetString2(218048), CallType.Method, sf_nme)
                            CallByName(NodeAccessor.GetCells(chnode), ManifestDataHolder.GetString2(32923), CallType.Method, SessionState.Clean(dr(ManifestDataHolder.GetString2(128439))))
                        Else
                            CallByName(NodeAccessor.GetCells(chnode), ManifestDataHolder.GetString2(218048), CallType.Method, sf_nme)
                            CallByName(NodeAccessor.GetCells(chnode), ManifestDataHolder.GetString2(32923), CallType.Method, dr(ManifestDataHolder.GetString2(128439)))
                        End If

                        ' Two fixed values of this column are replaced by fixed display strings.
                        ' Any other value is passed through unchanged, with the same mapping as
                        ' the top-level nodes.
                        If TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dr(ManifestDataHolder.GetString2(218176))))) = ManifestDataHolder.GetString2(218199) Then
                            CallByName(NodeAccessor.GetCells(chnode), ManifestDataHolder.GetString2(32923), CallType.Method, ManifestDataHolder.GetString2(218210))
                        ElseIf TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dr(ManifestDataHolder.GetString2(218176))))) = ManifestDataHolder.GetString2(218215) Then
                            CallByName(NodeAccessor.GetCells(chnode), ManifestDataHolder.GetString2(32923), CallType.Method, ManifestDataHolder.GetString2(218228))
                        Else
                            CallByName(NodeAccessor.GetCells(chnode), ManifestDataHolder.GetString2(32923), CallType.Method, dr(ManifestDataHolder.GetString2(218176)))
                        End If
                    Catch ex As Exception
                    End Try

                    ' The recursive call always passes an empty report type, so every level below
                    ' the first uses the key-only filter.
                    AddChildNodes(dr, chnode, dtPMap, "", _rowCounter)
                    ' This runs after recursion, so _currentNodeName may by now hold a
                    ' descendant's name rather than this row's, and that is the name stored for
                    ' this node.
                    If chnode.HasChildren Then
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(chnode), NodeStyleColorProvider.CreateDefault())
                        ' A Hashtable indexer returns Nothing for a missing key. Checking first
                        ' avoids the exception Add throws on a duplicate, so the first node seen
                        ' with a given key keeps its entry.
                        If _hashtable3(KeyConverter.ToKey(NodeAccessor.GetCells(chnode)(ManifestKeyHolder.GetInt(424496)))) Is Nothing Then
                            _hashtable3.Add(KeyConverter.ToKey(NodeAccessor.GetCells(chnode)(ManifestKeyHolder.GetInt(424508))), tgv_taxonomy.FullIndexPath(chnode))
                        End If
                        If _expandedNodes(KeyConverter.ToKey(NodeAccessor.GetCells(chnode)(ManifestKeyHolder.GetInt(424520)))) Is Nothing Then
                            _expandedNodes.Add(KeyConverter.ToKey(NodeAccessor.GetCells(chnode)(ManifestKeyHolder.GetInt(424532))), _currentNodeName)
                        End If
                    ElseIf stopchll Then
                        ParentNode.Nodes.Remove(chnode)
                    Else
                        If _hashtable3(KeyConverter.ToKey(NodeAccessor.GetCells(chnode)(ManifestKeyHolder.GetInt(424544)))) Is Nothing Then
                            _hashtable3.Add(KeyConverter.ToKey(NodeAccessor.GetCells(chnode)(ManifestKeyHolder.GetInt(424556))), tgv_taxonomy.FullIndexPath(chnode))
                        End If
                        If _expandedNodes(KeyConverter.ToKey(NodeAccessor.GetCells(chnode)(ManifestKeyHolder.GetInt(424568)))) Is Nothing Then
                            _expandedNodes.Add(KeyConverter.ToKey(NodeAccessor.GetCells(chnode)(ManifestKeyHolder.GetInt(424580))), _currentNodeName)
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' To dispaly tree
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub FillTaxonomyTree()
        ' Rebuilding starts from freshly loaded tables and an empty grid. The hashtables are
        ' replaced, not cleared, so any earlier references to the old ones are no longer filled.
        LoadSchemaTables()
        Me.tgv_taxonomy.Nodes.Clear()
        _hashtable3 = New Hashtable
        _expandedNodes = New Hashtable
        ' Each top-level row gets its own Try, so one failing row is skipped and the loop
        ' continues with the next.
        For Each CurRow As DataRow In _dataSet.Tables(ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(368395))
            Try
                ' The builder is reset per top-level row, so the file write below only covers
                ' entries gathered while that row's subtree was built.
                _duplicateBuilder = New StringBuilder
                ' After adding, the node is re-fetched by a fixed index constant rather than the
                ' returned reference.
                Dim cnode As AdvancedDataGridView.TreeGridNode = Me.tgv_taxonomy.Nodes.Add("")
                cnode = Me.tgv_taxonomy.Nodes.Item(ManifestKeyHolder.GetInt(424592))
                Dim chldnodes As TreeNode = New TreeNode
                ' _rowCounter is a form field that only grows and is never reset here. Repeated
                ' fills continue numbering from the previous value, and the new value becomes the
                ' first column of the schema row.
                _rowCounter += ManifestKeyHolder.GetInt(424596)
                ' The new schema row holds the counter, two integer columns taken from the current
                ' row, its name, six repeated string values and trailing constants. The array
                ' order must match _schemaTable's column order, or Add throws.
                Dim rnew As DataRow = _schemaTable.Rows.Add(New Object() {_rowCounter, CInt(CurRow(ManifestDataHolder.GetString2(26016))), ManifestKeyHolder.GetInt(424616), CInt(CurRow(ManifestDataHolder.GetString2(128536))), CurRow(ManifestDataHolder.GetString2(21130)), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), ManifestDataHolder.GetString2(4552), ManifestKeyHolder.GetInt(424656)})
                NodeTagSetter.SetTag(cnode, ListFactory.CreateStyle())
                CallByName(NodeAccessor.GetCells(cnode), ManifestDataHolder.GetString2(32923), CallType.Method, CurRow(ManifestDataHolder.GetString2(26016)))

                If TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(CurRow(ManifestDataHolder.GetString2(218176))))) = ManifestDataHolder.GetString2(218199) Then
                    CallByName(NodeAccessor.GetCells(cnode), ManifestDataHolder.GetString2(32923), CallType.Method, ManifestDataHolder.GetString2(218210))
                ElseIf TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(CurRow(ManifestDataHolder.GetString2(218176))))) = ManifestDataHolder.GetString2(218215) Then
                    CallByName(NodeAccessor.GetCells(cnode), ManifestDataHolder.GetString2(32923), CallType.Method, ManifestDataHolder.GetString2(218228))
                Else
                    CallByName(NodeAccessor.GetCells(cnode), ManifestDataHolder.GetString2(32923), CallType.Method, CurRow(ManifestDataHolder.GetString2(218176)))
                End If

                ' Top-level nodes always get the parent style, unlike child nodes, which get it
                ' only when they have children.
                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(cnode), NodeStyleColorProvider.CreateDefault())
                Try

                    cnode.Cells.Item(ManifestKeyHolder.GetInt(424756)).Value = CurRow(ManifestDataHolder.GetString2(21130))
                Catch ex As Exception

                End Try
                cnode.ImageIndex = ManifestKeyHolder.GetInt(424760)
                ' The subtree is built from the same table the top-level rows came from, with a
                ' fixed report type and a constant level.
                AddTaxonomyNodes(CurRow, cnode, _dataSet.Tables(ManifestDataHolder.GetString2(20559)), ManifestDataHolder.GetString2(392415), ManifestKeyHolder.GetInt(424764))
                ' The file is only written when the cleaned builder text differs from a fixed
                ' string. The append flag comes from a constant, so successive rows can add to the
                ' same file under the startup path.
                If SessionState.Clean(_duplicateBuilder.ToString) <> ManifestDataHolder.GetString2(45514) Then
                    Dim chsw As IO.StreamWriter = New IO.StreamWriter(Application.StartupPath & ManifestDataHolder.GetString2(367907), CBool(ManifestKeyHolder.GetInt(424772)))
                    chsw.Write(_duplicateBuilder.ToString)
                    chsw.Flush()
                    chsw.Close()
                End If

            Catch ex As Exception
            End Try

        Next
    End Sub
End Class
