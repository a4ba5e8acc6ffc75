' Fills a taxonomy tree grid from a DataTable of parent-linked rows, working depth first.
' PopulateNodes walks existing children, follows a single matching row to a new parent ordinate,
' or hands off to BuildTaxonomyTree. Otherwise it adds a child node for each row matching the
' current ordinate. Each new node gets a positional Tag list, summed amounts from MainDataSet and
' a row in dt_taxonomy, and is then expanded recursively. The _nodeCounter, _nodeIndexPaths and
' dt_taxonomy fields are shared across all these recursive calls.
Imports AdvancedDataGridView
Imports App

Partial Public Class frm_TagTrial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recursive filler. parentOrdinate picks which sourceTable rows belong under node, keyTag is
    ''' inherited from the parent's Tag, and parentId is the dt_taxonomy id of the parent row, so
    ''' each added row can point back to it.
    ''' </summary>
    Private Sub PopulateNodes(ByVal node As TreeGridNode, parentOrdinate As Integer, sourceTable As DataTable, keyTag As String, Optional mode As Integer = 2, Optional parentId As Integer = 0, Optional groupValue As String = "", Optional sourceValue As String = "")
        ' A node that already has children is not matched against sourceTable itself; only its
        ' existing subtree is revisited.
        If node.HasChildren Then
            For Each child As TreeGridNode In node.Nodes
                ' Each child is passed the same parentOrdinate, parentId and keyTag as this node,
                ' not values taken from the child.
                PopulateNodes(child, parentOrdinate, sourceTable, keyTag, mode, parentId, groupValue, sourceValue)
                ' Styling is applied after the recursive call, so it sees any children that call
                ' added.
                If child.HasChildren Then
                    ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(child), NodeStyleColorProvider.CreateDefault())
                End If
            Next
        ElseIf sourceTable.Select(ManifestDataHolder.GetString2(26021) & parentOrdinate).Length = ManifestKeyHolder.GetInt(345792) Then
            ' The new parentOrdinate is read from the ordinate column of one selected row, so the
            ' rows under that row are attached directly to node.
            PopulateNodes(node, IntConverter.ToInteger(sourceTable.Select(ManifestDataHolder.GetString2(26021) & parentOrdinate)(ManifestKeyHolder.GetInt(345796))(ManifestDataHolder.GetString2(26016))), sourceTable, keyTag, mode, parentId, groupValue, sourceValue)
            If node.HasChildren Then
                ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(node), NodeStyleColorProvider.CreateDefault())
            End If
        ElseIf sourceTable.Select(ManifestDataHolder.GetString2(26021) & parentOrdinate).Length = ManifestKeyHolder.GetInt(345800) And mode = ManifestKeyHolder.GetInt(345804) Then
            BuildTaxonomyTree(node, _currentDepth, sourceTable, parentId, CStr(node.Cells(ManifestKeyHolder.GetInt(345808)).Value), sourceValue)
        Else
            ' General case: every row whose filter matches parentOrdinate becomes a new child of
            ' node.
            Dim rows() As DataRow = sourceTable.Select(ManifestDataHolder.GetString2(26021) & parentOrdinate)
            For Each row As DataRow In rows
                ' An exception stops the work for that row only; the loop continues with the next
                ' row.
                Try
                    Dim isStandardMember As Boolean = TextNormalizer.Normalize(KeyConverter.ToKey(row(ManifestDataHolder.GetString2(21130)))).Contains(TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(459213)))

                    Dim addedNode As TreeGridNode = node.Nodes.Add(row(ManifestDataHolder.GetString2(21130)))
                    ' The node just appended is the last entry in node.Nodes.
                    Dim newNode As TreeGridNode = node.Nodes(node.Nodes.Count - 1)
                    newNode.Tag = ListFactory.CreateStyle()
                    ' Tag values are read back later by index, so the order of every CallByName
                    ' push below fixes what each position holds; reordering them changes every
                    ' later Tag read.
                    CallByName(newNode.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, row(ManifestDataHolder.GetString2(26016)))
                    ' memberKey is read from the Tag right after the first push, and it keys the
                    ' MainDataSet lookup below.
                    Dim memberKey As String = CStr(newNode.Tag(ManifestKeyHolder.GetInt(345868)))
                    newNode.Cells(ManifestKeyHolder.GetInt(345872)).Value = row(ManifestDataHolder.GetString2(27604))

                    ' When the member exists in the lookup table, its values fill the Tag;
                    ' otherwise the Else branch pushes fixed configured numbers in the same
                    ' positions.
                    If MainDataSet.Tables(ManifestDataHolder.GetString2(218055)).Select(ManifestDataHolder.GetString2(218078) & SessionState.ToStr(memberKey) & ManifestDataHolder.GetString2(12688)).Length > ManifestKeyHolder.GetInt(345876) Then
                        Dim modelRow As DataRow = MainDataSet.Tables(ManifestDataHolder.GetString2(218055)).Select(ManifestDataHolder.GetString2(218078) & SessionState.ToStr(memberKey) & ManifestDataHolder.GetString2(12688))(ManifestKeyHolder.GetInt(345880))
                        ' keyTag is normalised before the two comparisons, so each match picks a
                        ' configured replacement value, and any other value is pushed as it is.
                        If NumberConverter.Format(SessionState.Clean(row(ManifestDataHolder.GetString2(219702)))) = ManifestKeyHolder.GetConstant(345884) Then
                            CallByName(newNode.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, keyTag)
                        ElseIf TextNormalizer.Normalize(StringConverter2.AsString(keyTag)) = ManifestDataHolder.GetString2(368621) Then
                            CallByName(newNode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, ManifestDataHolder.GetString2(218228))
                        ElseIf TextNormalizer.Normalize(StringConverter2.AsString(keyTag)) = ManifestDataHolder.GetString2(368626) Then
                            CallByName(newNode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, ManifestDataHolder.GetString2(218210))
                        Else
                            CallByName(newNode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, keyTag)
                        End If
                        CallByName(newNode.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, NumberConverter.Format(SessionState.Clean(modelRow(ManifestDataHolder.GetString2(19812)))))
                        CallByName(newNode.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, NumberConverter.Format(SessionState.Clean(modelRow(ManifestDataHolder.GetString2(21098)))))
                        CallByName(newNode.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, memberKey)
                        CallByName(newNode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, row(ManifestDataHolder.GetString2(128439)))
                        CallByName(newNode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, row(ManifestDataHolder.GetString2(219702)))
                        CallByName(newNode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, keyTag)
                        CallByName(newNode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, NumberConverter.Format(SessionState.Clean(modelRow(ManifestDataHolder.GetString2(148082)))))
                        ' A non-empty text in the lookup row wins; otherwise the cell is derived
                        ' from another cell.
                        If StringConverter2.AsString(SessionState.Clean(modelRow(ManifestDataHolder.GetString2(27604)))) <> "" Then
                            newNode.Cells(ManifestKeyHolder.GetInt(346156)).Value = StringConverter2.AsString(SessionState.Clean(modelRow(ManifestDataHolder.GetString2(27604))))
                        Else
                            ' The Replace calls run in sequence. Removing an earlier substring can
                            ' join text into a later one, which is then removed too, but not the
                            ' reverse.
                            newNode.Cells(ManifestKeyHolder.GetInt(346160)).Value = StringConverter2.AsString(SessionState.Clean(newNode.Cells(ManifestKeyHolder.GetInt(346164)).Value)).Replace(ManifestDataHolder.GetString2(218113), "").Replace(ManifestDataHolder.GetString2(75870), "").Replace(ManifestDataHolder.GetString2(218134), "").Replace(ManifestDataHolder.GetString2(218159), "").Replace(ManifestDataHolder.GetString2(218000), "")
                        End If
                    Else
                        ' Same keyTag selection as the matched branch, so Tag positions line up
                        ' whichever branch ran.
                        If NumberConverter.Format(SessionState.Clean(row(ManifestDataHolder.GetString2(219702)))) = ManifestKeyHolder.GetConstant(346168) Then
                            CallByName(newNode.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, keyTag)
                        ElseIf TextNormalizer.Normalize(StringConverter2.AsString(keyTag)) = ManifestDataHolder.GetString2(368621) Then
                            CallByName(newNode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, ManifestDataHolder.GetString2(218228))
                        ElseIf TextNormalizer.Normalize(StringConverter2.AsString(keyTag)) = ManifestDataHolder.GetString2(368626) Then
                            CallByName(newNode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, ManifestDataHolder.GetString2(218210))
                        Else
                            CallByName(newNode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, keyTag)
                        End If
                        CallByName(newNode.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, ManifestKeyHolder.GetInt(346280))
                        CallByName(newNode.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, ManifestKeyHolder.GetInt(346296))
                        CallByName(newNode.Tag, ManifestDataHolder.GetString2(218048), CallType.Method, memberKey)
                        CallByName(newNode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, row(ManifestDataHolder.GetString2(128439)))
                        CallByName(newNode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, row(ManifestDataHolder.GetString2(219702)))
                        CallByName(newNode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, keyTag)
                        CallByName(newNode.Tag, ManifestDataHolder.GetString2(32923), CallType.Method, ManifestKeyHolder.GetInt(346440))
                        newNode.Cells(ManifestKeyHolder.GetInt(346448)).Value = StringConverter2.AsString(SessionState.Clean(newNode.Cells(ManifestKeyHolder.GetInt(346452)).Value)).Replace(ManifestDataHolder.GetString2(218113), "").Replace(ManifestDataHolder.GetString2(75870), "").Replace(ManifestDataHolder.GetString2(218134), "").Replace(ManifestDataHolder.GetString2(218159), "").Replace(ManifestDataHolder.GetString2(218000), "")
                    End If

                    ' Runs once the Tag is complete, before the style check and amount sums.
                    LoadNodeCellValue(newNode)
                    ' And evaluates both Contains calls. The default style is applied only when
                    ' the column contains neither configured substring.
                    If Not TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(row(ManifestDataHolder.GetString2(79519))))).Contains(ManifestDataHolder.GetString2(129509)) And Not TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(row(ManifestDataHolder.GetString2(79519))))).Contains(ManifestDataHolder.GetString2(158472)) Then
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(newNode), NodeStyleColorProvider.CreateDefault())
                    End If

                    ' Only the first node seen for a key has its index path recorded; later nodes
                    ' with the same key leave it unchanged.
                    If _nodeIndexPaths(KeyConverter.ToKey(newNode.Tag(ManifestKeyHolder.GetInt(346472)))) Is Nothing Then
                        _nodeIndexPaths.Add(KeyConverter.ToKey(newNode.Tag(ManifestKeyHolder.GetInt(346484))), tgv_Taxonomy.FullIndexPath(newNode))
                    End If

                    ' Amounts accumulate onto whatever the cell already holds. For example, a cell
                    ' at 100 with matching rows of 40 and 60 ends at 200.
                    Dim originalRows As DataRow() = MainDataSet.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(newNode.Tag(ManifestKeyHolder.GetInt(346496))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultDateFormat)
                    For Each amountRow As DataRow In originalRows
                        newNode.Cells(ManifestKeyHolder.GetInt(346504)).Value = DoubleConverter.ToDouble(newNode.Cells(ManifestKeyHolder.GetInt(346508)).Value) + DoubleConverter.ToDouble(amountRow(ManifestDataHolder.GetString2(21383)))
                    Next

                    ' Same summation into a second cell, with the filter ending in
                    ' AppSettings.DefaultNumberFormat instead of DefaultDateFormat.
                    Dim currentRows As DataRow() = MainDataSet.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(newNode.Tag(ManifestKeyHolder.GetInt(346524))) & ManifestDataHolder.GetString2(21329) & AppSettings.DefaultNumberFormat)
                    For Each amountRow As DataRow In currentRows
                        newNode.Cells(ManifestKeyHolder.GetInt(346532)).Value = DoubleConverter.ToDouble(newNode.Cells(ManifestKeyHolder.GetInt(346536)).Value) + DoubleConverter.ToDouble(amountRow(ManifestDataHolder.GetString2(21383)))
                    Next

                    ' The counter is advanced before the row is added, so its new value is both
                    ' this row's id and the parentId passed to the recursion below.
                    _nodeCounter += 1
                    ' Values are positional and must follow dt_taxonomy's column order.
                    dt_taxonomy.Rows.Add(_nodeCounter, DoubleConverter.ToDouble(row(ManifestDataHolder.GetString2(26016))), parentId, DoubleConverter.ToDouble(row(ManifestDataHolder.GetString2(128536))), row(ManifestDataHolder.GetString2(21130)), row(ManifestDataHolder.GetString2(128399)), row(ManifestDataHolder.GetString2(28060)), newNode.Tag(ManifestKeyHolder.GetInt(346592)), "", groupValue, sourceValue, NumberConverter.Format(SessionState.Clean(newNode.Cells(ManifestKeyHolder.GetInt(346612)).Value)), row(ManifestDataHolder.GetString2(27604)))
                    ' Changes are accepted after each row, so nothing added here is left pending.
                    TableChangesAccepter.AcceptChanges(dt_taxonomy)
                    ' The row's ordinate becomes the next parentOrdinate, so only rows linked to
                    ' this row are added beneath newNode. keyTag is taken from this node's Tag.
                    PopulateNodes(newNode, IntConverter.ToInteger(row(ManifestDataHolder.GetString2(26016))), sourceTable, SessionState.Clean(newNode.Tag(ManifestKeyHolder.GetInt(346628))), mode, _nodeCounter, groupValue, sourceValue)
                    ' Styling after the recursion lets it depend on whether any children were
                    ' actually added.
                    If newNode.HasChildren Then
                        ChildNodeAdder.AddNode(DefaultCellStyleReader.GetDefaultCellStyle(newNode), NodeStyleColorProvider.CreateDefault())
                    End If
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub

End Class
