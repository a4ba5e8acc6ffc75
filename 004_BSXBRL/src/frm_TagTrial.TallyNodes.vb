' Builds a tally tree under a grid node from account rows and keeps taxonomy amounts rolled up
' through parent links. BuildTallyNodes adds one child per matching row and recurses into rows
' that have their own children. For each node it compares two voucher sums, then records the
' node's index path in two lookup tables and styles it as a total or a leaf. PopulateNodeAmounts
' uses the year combo to pick a year and a grid column, sums weighted child amounts into a node,
' rewrites that node's rows in _tallyTable and AuxTable, and then climbs to parent keys
' recursively. Most steps sit in Try blocks with empty handlers, so an exception ends only the
' enclosing block without notice.
Imports App

Partial Public Class frm_TagTrial
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds a child under e for each row of dtt that matches e's key cell and amt, then recurses.
    ''' amt is appended to every filter here, in the dtt select, the voucher Compute calls and the
    ''' tag check, so one call works within a single amt value. ds is only passed to
    ''' CheckNodeHasVouchers.
    ''' </summary>
    Private Sub BuildTallyNodes(ByVal e As AdvancedDataGridView.TreeGridNode, ByVal ds As DataSet, ByVal amt As Double, ByVal dtt As DataTable)
        Try
            Dim blIsStock As Boolean = StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(e.Cells(EnumLookup.GetInt(351388)).Value)), ManifestDataHolder.GetString2(434398))
            ' The second argument to Select is a sort expression, so child nodes are added in that
            ' order.
            Dim dr() As DataRow = dtt.Select(ManifestDataHolder.GetString2(360108) & SessionState.ToStr(e.Cells(EnumLookup.GetInt(351392)).Value) & ManifestDataHolder.GetString2(37681) & amt, ManifestDataHolder.GetString2(247760))
            For Each dRow As DataRow In dr
                Dim blChecked As Boolean = CallByName(CallByName(dRow(ManifestDataHolder.GetString2(218258)), ManifestDataHolder.GetString2(99158), CallType.Get), ManifestDataHolder.GetString2(459479), CallType.Get, TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(434585))) = (EnumLookup.GetInt(351412) <> 0)

                ' A row is skipped only when it names e itself and its type column equals the
                ' given marker. This keeps a row from being added as its own child, which would
                ' recurse without end.
                If Not (TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(e.Cells(EnumLookup.GetInt(351420)).Value))) = TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dRow(ManifestDataHolder.GetString2(218258))))) And StringConverter2.AsString(SessionState.Clean(dRow(ManifestDataHolder.GetString2(390365)))) = ManifestDataHolder.GetString2(269780)) Then
                    ' Rows with no vouchers in ds get no node, and so none of their descendants
                    ' get one either.
                    If CheckNodeHasVouchers(StringConverter.ToText(dRow(ManifestDataHolder.GetString2(218258))), ds) Then
                        _isLeafPending = EnumLookup.GetInt(351440) <> 0
                        Dim f1 As AdvancedDataGridView.TreeGridNode = e.Nodes.Add(New Object() {dRow(ManifestDataHolder.GetString2(218258))})
                        Dim n As AdvancedDataGridView.TreeGridNode

                        Try
                            ' A copy of the row, taken by fifteen column indexes, goes into
                            ' ScheduleTable. A failed insert is ignored so the node is still
                            ' built.
                            ScheduleTable.Rows.Add(dRow(EnumLookup.GetInt(351460)), dRow(EnumLookup.GetInt(351468)), dRow(EnumLookup.GetInt(351476)), dRow(EnumLookup.GetInt(351484)), dRow(EnumLookup.GetInt(351492)), dRow(EnumLookup.GetInt(351500)), dRow(EnumLookup.GetInt(351508)), dRow(EnumLookup.GetInt(351516)), dRow(EnumLookup.GetInt(351524)), dRow(EnumLookup.GetInt(351532)), dRow(EnumLookup.GetInt(351540)), dRow(EnumLookup.GetInt(351548)), dRow(EnumLookup.GetInt(351556)), dRow(EnumLookup.GetInt(351564)), dRow(EnumLookup.GetInt(351572)))
                        Catch ex As Exception
                        End Try

                        ' n is read back from e.Nodes by counting from the end of the collection,
                        ' not from f1.
                        n = e.Nodes(e.Nodes.Count - EnumLookup.GetInt(351576))
                        NodeTagSetter.SetTag(n, ListFactory.CreateStyle())

                        ' Late-bound method calls on the node's cell collection, one for each of
                        ' the two row fields.
                        CallByName(NodeAccessor.GetCells(n), ManifestDataHolder.GetString2(218048), CallType.Method, dRow(ManifestDataHolder.GetString2(26016)))
                        CallByName(NodeAccessor.GetCells(n), ManifestDataHolder.GetString2(218048), CallType.Method, dRow(ManifestDataHolder.GetString2(390365)))

                        n.Cells(EnumLookup.GetInt(351644)).Value = StringConverter2.AsString(SessionState.Clean(dRow(ManifestDataHolder.GetString2(458796))))
                        n.Cells(EnumLookup.GetInt(351648)).Value = e.Cells(EnumLookup.GetInt(351652)).Value

                        ' Recursion runs before this node's balance and totals are worked out, so
                        ' the child nodes already exist when RecalculateParentTotals and
                        ' RecalcNodeTotals run below.
                        If StringConverter2.AsString(SessionState.Clean(dRow(ManifestDataHolder.GetString2(390365)))) = ManifestDataHolder.GetString2(269780) Or HasTallyEntries(StringConverter.ToText(dRow(ManifestDataHolder.GetString2(218258)))) Then
                            BuildTallyNodes(n, ds, amt, dtt)
                        End If

                        ' The side cell gets a fixed marker for either of the two recognised
                        ' values of the row's side column, and the raw value otherwise. The
                        ' balance comparison below reuses the same two markers.
                        If TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dRow(ManifestDataHolder.GetString2(218176))))) = ManifestDataHolder.GetString2(218199) Then
                            n.Cells(EnumLookup.GetInt(351668)).Value = ManifestDataHolder.GetString2(218210)
                        ElseIf TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(dRow(ManifestDataHolder.GetString2(218176))))) = ManifestDataHolder.GetString2(218215) Then
                            n.Cells(EnumLookup.GetInt(351676)).Value = ManifestDataHolder.GetString2(218228)
                        Else
                            n.Cells(EnumLookup.GetInt(351680)).Value = dRow(ManifestDataHolder.GetString2(218176))
                        End If

                        n.Cells(EnumLookup.GetInt(351684)).Value = GetDisplayAmount(StringConverter.ToText(dRow(ManifestDataHolder.GetString2(21383))))

                        Try
                            ' bw and by are aggregate Compute results over the voucher table for
                            ' the node's resolved tag path and amt, using two different filter
                            ' prefixes. If either query fails, it falls back to its own constant.
                            Dim bw As Double = EnumLookup.GetConstant(351688)
                            Dim by As Double = EnumLookup.GetConstant(351696)
                            Try
                                bw = TextNumberParser.ParseAmount(GetDisplayAmount(CStr(NumberConverter.Format(SessionState.Clean(mdl_Voucher.Tables(ManifestDataHolder.GetString2(391525)).Compute(ManifestDataHolder.GetString2(437528), ManifestDataHolder.GetString2(458811) & ResolveTagPath(KeyConverter.ToKey(n.Cells(EnumLookup.GetInt(351704)).Value)) & ManifestDataHolder.GetString2(21329) & amt))))))
                            Catch ex As Exception
                                bw = EnumLookup.GetConstant(351708)
                            End Try
                            Try
                                by = TextNumberParser.ParseAmount(GetDisplayAmount(CStr(NumberConverter.Format(SessionState.Clean(mdl_Voucher.Tables(ManifestDataHolder.GetString2(391525)).Compute(ManifestDataHolder.GetString2(437528), ManifestDataHolder.GetString2(458880) & ResolveTagPath(KeyConverter.ToKey(n.Cells(EnumLookup.GetInt(351716)).Value)) & ManifestDataHolder.GetString2(21329) & amt))))))
                            Catch ex As Exception
                                by = EnumLookup.GetConstant(351720)
                            End Try

                            ' The larger sum picks the marker and the difference is always written
                            ' as a positive magnitude. For example, bw 500 and by 300 give the
                            ' first marker and 200, while bw 300 and by 500 give the second marker
                            ' and 200. Any inequality sets _hasMismatch.
                            If bw > by Then
                                _hasMismatch = EnumLookup.GetInt(351728) <> 0
                                n.Cells(EnumLookup.GetInt(351732)).Value = ManifestDataHolder.GetString2(218210)
                                n.Cells(EnumLookup.GetInt(351736)).Value = DoubleConverter.ToDouble(bw - by).ToString(ManifestDataHolder.GetString2(58274))
                            ElseIf bw < by Then
                                _hasMismatch = EnumLookup.GetInt(351740) <> 0
                                n.Cells(EnumLookup.GetInt(351744)).Value = ManifestDataHolder.GetString2(218228)
                                n.Cells(EnumLookup.GetInt(351748)).Value = DoubleConverter.ToDouble(-bw + by).ToString(ManifestDataHolder.GetString2(58274))
                            Else
                                ' When the sums are equal, one cell is copied into another and a
                                ' third marker is written.
                                n.Cells(EnumLookup.GetInt(351752)).Value = n.Cells(EnumLookup.GetInt(351756)).Value
                                n.Cells(EnumLookup.GetInt(351760)).Value = ManifestDataHolder.GetString2(134339)
                            End If
                            FormatNodeAmounts(n, EnumLookup.GetInt(351764) <> 0)
                        Catch ex As Exception
                        End Try

                        Dim intRootCompare As Integer = AppHelpers.StringComparer.CompareString(TextNormalizer.Normalize(KeyConverter.ToKey(n.Cells(EnumLookup.GetInt(351768)).Value)), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(459496)), EnumLookup.GetInt(351772) <> 0)

                        ' A leaf sets _isLeafPending. A group node first recalculates from one of
                        ' its child nodes, and then RecalcNodeTotals runs on n in both cases.
                        If Not n.HasChildren Then
                            _isLeafPending = EnumLookup.GetInt(351776) <> 0
                        Else
                            RecalculateParentTotals(n.Nodes(EnumLookup.GetInt(351780)))
                        End If
                        RecalcNodeTotals(n)

                        ' A node is pruned when its amount cell equals the constant and its child
                        ' state equals the flag. A pruned node gets no path entry and no style.
                        If NumberConverter.Format(SessionState.Clean(n.Cells(EnumLookup.GetInt(351784)).Value)) = EnumLookup.GetConstant(351788) And n.HasChildren = (EnumLookup.GetInt(351796) <> 0) Then
                            e.Nodes.Remove(n)
                        Else
                            Try
                                ' The Is Nothing check keeps Add from being called for a key
                                ' already present. For a repeated key, the first path stays unless
                                ' the later node is a leaf, so leaf paths override group paths.
                                If ht_TallyNodePath(dRow(ManifestDataHolder.GetString2(218258))) Is Nothing Then
                                    ht_TallyNodePath.Add(dRow(ManifestDataHolder.GetString2(218258)), tgv_Tally.FullIndexPath(n))
                                ElseIf Not n.HasChildren Then
                                    ht_TallyNodePath(dRow(ManifestDataHolder.GetString2(218258))) = tgv_Tally.FullIndexPath(n)
                                End If
                                ' Same rule, but the second path table is keyed by a different row
                                ' column.
                                If ht_TallyNodePath_New(dRow(ManifestDataHolder.GetString2(458796))) Is Nothing Then
                                    ht_TallyNodePath_New.Add(dRow(ManifestDataHolder.GetString2(458796)), tgv_Tally.FullIndexPath(n))
                                ElseIf Not n.HasChildren Then
                                    ht_TallyNodePath_New(dRow(ManifestDataHolder.GetString2(458796))) = tgv_Tally.FullIndexPath(n)
                                End If
                            Catch ex As Exception
                            End Try

                            ' Group nodes get the total style. Leaves are marked as tagged when
                            ' the tag table holds more rows than the threshold for this row key
                            ' and amt, and then get the subtotal style.
                            If n.HasChildren Then
                                ApplyTotalStyle(n)
                            ElseIf Not n.HasChildren Then
                                If MainDataSet.Tables(ManifestDataHolder.GetString2(12130)).Select(ManifestDataHolder.GetString2(458949) & SessionState.ToStr(dRow(ManifestDataHolder.GetString2(218258))) & ManifestDataHolder.GetString2(459503) & amt).Length > EnumLookup.GetInt(351800) Then
                                    MarkNodeTagged(n)
                                End If
                                ApplySubtotalStyle(n)
                            End If
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hands strNo to PopulateNodeAmounts as the taxonomy key.
    ''' </summary>
    Private Sub ProcessTaxonomyKey(ByVal strNo As String, ByVal intCount As Integer, ByVal index As Integer, Optional ByVal dblAmt As Double = 0.0)
        PopulateNodeAmounts(strNo)
    End Sub

    Private Sub ResetNodeState(ByVal node As AdvancedDataGridView.TreeGridNode, ByVal strValue As String)
    End Sub

    ''' <summary>
    ''' Returns the suffix when the normalised key contains the marker, and an empty string
    ''' otherwise. Both outcomes of the tag-table match at the first test lead to the same pair of
    ''' results.
    ''' </summary>
    Private Function GetNodeSuffix(ByVal strKey As String) As String
        If MainDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(359714) & SessionState.ToStr(strKey) & ManifestDataHolder.GetString2(12688)).Length > EnumLookup.GetInt(351808) Then
            If StringMatcher.Contains(TextNormalizer.Normalize(strKey), ManifestDataHolder.GetString2(340287)) Then
                GetNodeSuffix = ManifestDataHolder.GetString2(75870)
            Else
                GetNodeSuffix = ""
            End If
        ElseIf StringMatcher.Contains(TextNormalizer.Normalize(strKey), ManifestDataHolder.GetString2(340287)) Then
            GetNodeSuffix = ManifestDataHolder.GetString2(75870)
        Else
            GetNodeSuffix = ""
        End If
    End Function

    ''' <summary>
    ''' Recomputes one taxonomy node's amount for the selected year from its weighted children, then
    ''' propagates upward. A year selection other than the two recognised values returns with
    ''' nothing changed.
    ''' </summary>
    Private Sub PopulateNodeAmounts(ByVal strKey As String)
        Dim intYear As Integer = EnumLookup.GetInt(351812)
        Dim intCol As Integer = EnumLookup.GetInt(351816)
        Dim dblTotal As Double = EnumLookup.GetConstant(351820)

        If ComboSelection.GetValue(cmb_Year) = ManifestDataHolder.GetString2(25800) Then
            intYear = CodeConverter.ToInt(AppSettings.Original)
            intCol = tgv_Taxonomy.Columns(ManifestDataHolder.GetString2(458331)).Index
        ElseIf ComboSelection.GetValue(cmb_Year) = ManifestDataHolder.GetString2(25846) Then
            intYear = CodeConverter.ToInt(AppSettings.Current)
            intCol = tgv_Taxonomy.Columns(ManifestDataHolder.GetString2(458342)).Index
        Else
            Exit Sub
        End If

        Try
            ' Only the first matching tag row is used. strKey is replaced by that row's key
            ' column, so every later lookup and the recursion use that form of the key.
            If MainDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(359951) & SessionState.ToStr(strKey) & ManifestDataHolder.GetString2(12688)).Length > EnumLookup.GetInt(351836) Then
                Dim tagRow As DataRow = MainDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(359951) & SessionState.ToStr(strKey) & ManifestDataHolder.GetString2(12688))(EnumLookup.GetInt(351840))
                Dim strType As String = StringConverter.ToText(tagRow(ManifestDataHolder.GetString2(21130)))
                Dim strCode As String = StringConverter.ToText(tagRow(ManifestDataHolder.GetString2(27604)))
                strKey = StringConverter.ToText(tagRow(ManifestDataHolder.GetString2(21113)))
                Dim strRowPath As String = FindRowByKeyPath(StringConverter.ToText(tagRow(ManifestDataHolder.GetString2(21113))))
                Dim strPath As String = StringConverter.ToText(tagRow(ManifestDataHolder.GetString2(28060)))
                Dim strAmountText As String = StringConverter2.AsString(SessionState.Clean(tagRow(ManifestDataHolder.GetString2(81708))))
                Dim blIsText As Boolean = StringMatcher.Contains(TextNormalizer.Normalize(strType), TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(359976)))
                Dim node As AdvancedDataGridView.TreeGridNode = FindTaxonomyNodeByKey(strKey)

                ' Stops when the node's parent matches the first root node by key cell. Nodes
                ' directly under that root are neither recomputed nor propagated, and this is
                ' where upward recursion ends.
                If KeyConverter.ToKey(NodeAccessor.GetCells(node.Parent)(EnumLookup.GetInt(351852))) = KeyConverter.ToKey(NodeAccessor.GetCells(tgv_Taxonomy.Nodes(EnumLookup.GetInt(351856)))(EnumLookup.GetInt(351868))) Then
                    Exit Sub
                End If

                ' Children come from the relation table. lstCodes holds each child's numeric code
                ' cell, so a child listed twice counts only once. Each child adds weight × its
                ' amount in the year column. For example, A with weight 1 and 100 plus B with
                ' weight -1 and 40 gives 60.
                If MainDataSet.Tables(ManifestDataHolder.GetString2(307736)).Select(ManifestDataHolder.GetString2(360027) & SessionState.ToStr(strKey) & ManifestDataHolder.GetString2(12688)).Length > EnumLookup.GetInt(351876) Then
                    Dim lstCodes As ArrayList = ListFactory.CreateStyle()
                    Dim childRows() As DataRow = MainDataSet.Tables(ManifestDataHolder.GetString2(307736)).Select(ManifestDataHolder.GetString2(360027) & SessionState.ToStr(strKey) & ManifestDataHolder.GetString2(12688))
                    For Each childRow As DataRow In childRows
                        Dim childNode As AdvancedDataGridView.TreeGridNode = FindTaxonomyNodeByKey(StringConverter.ToText(childRow(ManifestDataHolder.GetString2(21113))))
                        If childNode IsNot Nothing Then
                            If Not lstCodes.Contains(DoubleConverter.ToDouble(NodeAccessor.GetCells(childNode)(EnumLookup.GetInt(351892)))) Then
                                lstCodes.Add(DoubleConverter.ToDouble(NodeAccessor.GetCells(childNode)(EnumLookup.GetInt(351904))))
                                dblTotal += NumberConverter.Format(SessionState.Clean(childRow(ManifestDataHolder.GetString2(219702)))) * NumberConverter.Format(SessionState.Clean(childNode.Cells(intCol).Value))
                            End If
                        End If
                    Next

                    ' A total below the threshold, on a node whose type cell matches either of two
                    ' markers, clears the cell when any child counted. It logs the key and year to
                    ' AuxTable and deletes that key's _tallyTable rows.
                    If dblTotal < EnumLookup.GetConstant(351912) And (TextNormalizer.Normalize(KeyConverter.ToKey(node.Cells(EnumLookup.GetInt(351920)).Value)) = TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(14705)) Or TextNormalizer.Normalize(KeyConverter.ToKey(node.Cells(EnumLookup.GetInt(351932)).Value)) = TextNormalizer.NormalizeKey(ManifestDataHolder.GetString2(15786))) Then
                        If lstCodes.Count > EnumLookup.GetInt(351944) Then
                            node.Cells(intCol).Value = ""
                            AuxTable.Rows.Add("", NodeAccessor.GetCells(node)(EnumLookup.GetInt(351968)), "", "", intYear)
                            For Each oldRow As DataRow In _tallyTable.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node)(EnumLookup.GetInt(351992))) & ManifestDataHolder.GetString2(12688))
                                RowDeleter.DeleteRow(oldRow)
                            Next
                        End If
                    ElseIf lstCodes.Count > EnumLookup.GetInt(352004) Then
                        If dblTotal <> EnumLookup.GetConstant(352008) Then
                            node.Cells(intCol).Value = dblTotal.ToString()
                            AuxTable.Rows.Add("", NodeAccessor.GetCells(node)(EnumLookup.GetInt(352036)), "", "", intYear)
                            For Each oldRow As DataRow In _tallyTable.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node)(EnumLookup.GetInt(352060))) & ManifestDataHolder.GetString2(12688))
                                RowDeleter.DeleteRow(oldRow)
                            Next
                            ' Changes are committed after the deletes and before the new row is
                            ' added, so the fresh row with dblTotal and intYear replaces the old
                            ' ones for this key.
                            TableChangesAccepter.AcceptChanges(_tallyTable)
                            _tallyTable.Rows.Add("", NodeAccessor.GetCells(node)(EnumLookup.GetInt(352092)), "", "", dblTotal, intYear)
                        Else
                            node.Cells(intCol).Value = ""
                            AuxTable.Rows.Add("", NodeAccessor.GetCells(node)(EnumLookup.GetInt(352132)), "", "", intYear)
                            For Each oldRow As DataRow In _tallyTable.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(NodeAccessor.GetCells(node)(EnumLookup.GetInt(352156))) & ManifestDataHolder.GetString2(12688))
                                RowDeleter.DeleteRow(oldRow)
                            Next
                        End If
                    End If
                End If

                ' Relation rows that list this key as a child give its parents. Each parent is
                ' recomputed recursively. A parent whose type cell contains the marker first gets
                ' RollUpColumn for the same year and column.
                If MainDataSet.Tables(ManifestDataHolder.GetString2(307736)).Select(ManifestDataHolder.GetString2(359951) & SessionState.ToStr(strKey) & ManifestDataHolder.GetString2(12688)).Length > EnumLookup.GetInt(352168) Then
                    Dim parentRows() As DataRow = MainDataSet.Tables(ManifestDataHolder.GetString2(307736)).Select(ManifestDataHolder.GetString2(359951) & SessionState.ToStr(strKey) & ManifestDataHolder.GetString2(12688))
                    For Each parentRow As DataRow In parentRows
                        Dim parentNode As AdvancedDataGridView.TreeGridNode = FindTaxonomyNodeByKey(StringConverter.ToText(parentRow(ManifestDataHolder.GetString2(157765))))
                        If parentNode IsNot Nothing AndAlso StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(NodeAccessor.GetCells(parentNode)(EnumLookup.GetInt(352184)))), ManifestDataHolder.GetString2(158472)) Then
                            RollUpColumn(parentNode, intYear, intCol)
                            PopulateNodeAmounts(StringConverter.ToText(parentRow(ManifestDataHolder.GetString2(157765))))
                        Else
                            PopulateNodeAmounts(StringConverter.ToText(parentRow(ManifestDataHolder.GetString2(157765))))
                        End If
                    Next
                Else
                    ' With no parent rows, a marked node rolls its column into its tree parent
                    ' instead.
                    If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(NodeAccessor.GetCells(node)(EnumLookup.GetInt(352200)))), ManifestDataHolder.GetString2(158472)) Then
                        RollUpColumn(node.Parent, intYear, intCol)
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the tag row whose numeric code equals dblCode and recomputes through
    ''' PopulateNodeAmounts. The year check is repeated so an unsupported selection returns before
    ''' any lookup.
    ''' </summary>
    Private Sub LoadAccountByAmount(ByVal dblCode As Double, Optional ByVal dblAmount As Double = 0.0)
        Dim strCode As String = ""
        Dim strKey As String = ""
        Dim intYear As Integer = EnumLookup.GetInt(352212)
        Dim intCol As Integer = EnumLookup.GetInt(352216)

        If ComboSelection.GetValue(cmb_Year) = ManifestDataHolder.GetString2(25800) Then
            intYear = CodeConverter.ToInt(AppSettings.Original)
            intCol = tgv_Taxonomy.Columns(ManifestDataHolder.GetString2(458331)).Index
        ElseIf ComboSelection.GetValue(cmb_Year) = ManifestDataHolder.GetString2(25846) Then
            intYear = CodeConverter.ToInt(AppSettings.Current)
            intCol = tgv_Taxonomy.Columns(ManifestDataHolder.GetString2(458342)).Index
        Else
            Exit Sub
        End If

        Try
            ' dblCode is concatenated as text into the filter, so it matches only in the Double's
            ' default string form. With no match, nothing happens.
            If MainDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(46450) & dblCode).Length > EnumLookup.GetInt(352228) Then
                Dim tagRow As DataRow = MainDataSet.Tables(ManifestDataHolder.GetString2(26277)).Select(ManifestDataHolder.GetString2(46450) & dblCode)(EnumLookup.GetInt(352232))
                Dim strType As String = StringConverter.ToText(tagRow(ManifestDataHolder.GetString2(21130)))
                strCode = StringConverter.ToText(tagRow(ManifestDataHolder.GetString2(27604)))
                strKey = StringConverter.ToText(tagRow(ManifestDataHolder.GetString2(21113)))
                ' PopulateNodeAmounts looks the key up again and takes the year and column from
                ' the combo itself, so strCode and intCol here do not affect the result.
                PopulateNodeAmounts(strKey)
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
