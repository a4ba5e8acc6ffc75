' Rebuilds the taxonomy tree grid from a calculation table, adding one top-level node for each row
' that passes a content-based filter. Each node's Tag holds a style object from ListFactory,
' filled through late-bound CallByName calls with values from the row. While walking the rows in
' order, the method carries the latest SUMTAG value in _lastParentKey. For each node key it
' records the node's full index path in _parentNodePaths and that carried key in _nodeIndexByCode.
' Errors on a row are swallowed so the remaining rows still load.
Imports App

Partial Public Class Frm_CustomCalNew
    Inherits System.Windows.Forms.Form


    Public Delegate Sub DoProcess()

    ''' <summary>
    ''' Row order matters: a row with a SUMTAG sets the parent key that later rows without one
    ''' inherit, and the first row seen for a key wins both lookups.
    ''' </summary>
    Private Sub RebuildTaxonomyFromTable(dtCalc As DataTable)

        Try


            Me.CreateTaxonomyTable()
            Me.tgv_taxonomy.Nodes.Clear()

            ' Fresh tables are needed because registration below only adds absent keys, so stale
            ' entries from an earlier build would block the new paths.
            _parentNodePaths = New Hashtable
            _nodeIndexByCode = New Hashtable
            Dim CalculationRows As DataRow() = dtCalc.Select("")
            For Each dr As DataRow In CalculationRows
                ' When a row fails, the loop moves on to the next row, but a node already added
                ' for the failing row stays in the grid.
                Try

                    Dim isTag As Boolean = False

                    ' Each Contains test becomes 1 or 0 and is compared with a looked-up integer.
                    ' That makes each of the seven substrings either required or forbidden, and
                    ' all seven must match for a tag row.
                    If If(Super.GetCurrectFormat(dr(ManifestDataHolder.GetString2(79519))).ToLower.Contains(ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(439676) And _
                       If(Super.GetCurrectFormat(dr(ManifestDataHolder.GetString2(79519))).ToLower.Contains(ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(439680) And _
                       If(Super.GetCurrectFormat(dr(ManifestDataHolder.GetString2(79519))).ToLower.Contains(ManifestDataHolder.GetString2(158501)), 1, 0) = ManifestKeyHolder.GetInt(439684) And _
                       If(Super.GetCurrectFormat(dr(ManifestDataHolder.GetString2(79519))).ToLower.Contains(ManifestDataHolder.GetString2(135311).ToLower), 1, 0) = ManifestKeyHolder.GetInt(439688) And _
                       If(Super.GetCurrectFormat(dr(ManifestDataHolder.GetString2(79519))).ToLower.Contains(ManifestDataHolder.GetString2(135176).ToLower), 1, 0) = ManifestKeyHolder.GetInt(439692) And _
                       If(Super.GetCurrectFormat(dr(ManifestDataHolder.GetString2(79519))).ToLower.Contains(ManifestDataHolder.GetString2(158534).ToLower), 1, 0) = ManifestKeyHolder.GetInt(439696) And _
                       If(Super.GetCurrectFormat(dr(ManifestDataHolder.GetString2(79519))).ToLower.Contains(ManifestDataHolder.GetString2(158565).ToLower), 1, 0) = ManifestKeyHolder.GetInt(439700) Then
                        isTag = True
                        ' A tag row is dropped only when all four conditions hold. A dropped row
                        ' adds no node and leaves _lastParentKey untouched.
                        If If(_voucherDataSet.Tables(ManifestDataHolder.GetString2(20559)).Select(ManifestDataHolder.GetString2(26326) & Super.GetCurrectFormat(dr(ManifestDataHolder.GetString2(26016)))).Length < ManifestKeyHolder.GetInt(439708), 1, 0) = ManifestKeyHolder.GetInt(439712) And _
                           If(NumberConverter.Format(Super.GetCurrectFormat(dr(ManifestDataHolder.GetString2(128456)))) = ManifestKeyHolder.GetConstant(439716), 1, 0) = ManifestKeyHolder.GetInt(439724) And _
                           Super.GetCurrectFormat(dr(ManifestDataHolder.GetString2(219576))).ToLower <> ManifestDataHolder.GetString2(19952) And _
                           If(Super.GetCurrectFormat(dr(ManifestDataHolder.GetString2(79519))).ToLower.Contains(ManifestDataHolder.GetString2(213846).ToLower), 1, 0) = ManifestKeyHolder.GetInt(439736) Then
                            Continue For
                        End If
                    End If

                    ' _lastParentKey is not reset at the start of the method, so rows before the
                    ' first SUMTAG inherit whatever value it already holds.
                    If Super.GetCurrectFormat(dr(DN.SUMTAG)) <> "" Then
                        _lastParentKey = CStr(dr(DN.SUMTAG))
                    End If


                    Dim TreeNode As AdvancedDataGridView.TreeGridNode = tgv_taxonomy.Nodes.Add("")
                    Dim objTreeNode As AdvancedDataGridView.TreeGridNode = tgv_taxonomy.Nodes(tgv_taxonomy.Nodes.Count - 1)

                    Dim StrTaxonomy As String = CStr(dr(DN.TAXONOMY))
                    ' For rows with the parent-marking value, the presentation text goes to
                    ' _parentName and the prefix up to the first ": " is cut. For example, "ab:
                    ' cd" has the separator at index 2, so Substring(4) leaves "cd".
                    If Super.GetCurrectFormat(dr(ManifestDataHolder.GetString2(219576))).ToLower = ManifestDataHolder.GetString2(19952) Then
                        _parentName = CStr(dr(DN.PRESENTATION))
                        If StrTaxonomy.IndexOf(": ") >= 0 Then
                            StrTaxonomy = StrTaxonomy.Substring(StrTaxonomy.IndexOf(": ") + 2)
                        End If
                    End If

                    objTreeNode.Cells(0).Value = StrTaxonomy
                    objTreeNode.Tag = ListFactory.CreateStyle()
                    CallByName(objTreeNode.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, dr(ManifestDataHolder.GetString2(26016)))

                    Dim NodeName As String = CStr(dr(DN.NODE))

                    ' A failure here is swallowed, which leaves the node with a partly filled Tag
                    ' but still lets it be registered below.
                    Try
                        objTreeNode.Cells(0).Value = StrTaxonomy

                        ' Both branches make the same two calls and differ only in whether the row
                        ' value is passed through GetCurrectFormat.
                        If _voucherDataSet.Tables(DN.MAPPING).Select("CONCEPT='" & GetFormat(NodeName) & "'").Length > 0 Then

                            Dim mappingRow As DataRow = _voucherDataSet.Tables(DN.MAPPING).Select("CONCEPT='" & GetFormat(NodeName) & "'")(0)

                            CallByName(objTreeNode.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, NodeName)
                            CallByName(objTreeNode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, Super.GetCurrectFormat(dr(ManifestDataHolder.GetString2(128439))))
                        Else
                            CallByName(objTreeNode.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, NodeName)
                            CallByName(objTreeNode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, dr(ManifestDataHolder.GetString2(128439)))
                        End If

                        ' Two specific values of this column are replaced by fixed strings, and
                        ' any other value is passed through unchanged.
                        If Super.GetCurrectFormat(dr(ManifestDataHolder.GetString2(218176))).ToLower = ManifestDataHolder.GetString2(218199) Then
                            CallByName(objTreeNode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, ManifestDataHolder.GetString2(218210))
                        ElseIf Super.GetCurrectFormat(dr(ManifestDataHolder.GetString2(218176))).ToLower = ManifestDataHolder.GetString2(218215) Then
                            CallByName(objTreeNode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, ManifestDataHolder.GetString2(218228))
                        Else
                            CallByName(objTreeNode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, dr(ManifestDataHolder.GetString2(218176)))
                        End If

                    Catch ex As Exception
                    End Try

                    ' Only tag rows get a child node; otherwise both branches register the node in
                    ' the same way.
                    If isTag Then
                        objTreeNode.Nodes.Add(NodeStyleColorProvider.CreateDefault())
                        ' The Hashtable indexer returns Nothing for a missing key, so this check
                        ' keeps Add from throwing on a duplicate and the first node for a key is
                        ' the one kept.
                        If _parentNodePaths(objTreeNode.Tag(ManifestKeyHolder.GetInt(439984)).ToString) Is Nothing Then
                            _parentNodePaths.Add(objTreeNode.Tag(ManifestKeyHolder.GetInt(439996)).ToString, tgv_taxonomy.FullIndexPath(objTreeNode))
                        End If
                        If _nodeIndexByCode(objTreeNode.Tag(ManifestKeyHolder.GetInt(440008)).ToString) Is Nothing Then
                            _nodeIndexByCode.Add(objTreeNode.Tag(ManifestKeyHolder.GetInt(440020)).ToString, _lastParentKey)
                        End If
                    ElseIf Not isTag Then
                        If _parentNodePaths(objTreeNode.Tag(ManifestKeyHolder.GetInt(440032)).ToString) Is Nothing Then
                            _parentNodePaths.Add(objTreeNode.Tag(ManifestKeyHolder.GetInt(440044)).ToString, tgv_taxonomy.FullIndexPath(objTreeNode))
                        End If
                        If _nodeIndexByCode(objTreeNode.Tag(ManifestKeyHolder.GetInt(440056)).ToString) Is Nothing Then
                            _nodeIndexByCode.Add(objTreeNode.Tag(ManifestKeyHolder.GetInt(440068)).ToString, _lastParentKey)
                        End If
                    End If

                Catch ex As Exception
                End Try
            Next

        Catch ex As Exception
        End Try
    End Sub

End Class
