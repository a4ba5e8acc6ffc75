' Recalculates rolled-up amounts in a tree grid for one taxonomy key, then writes them to the grid
' cells and the save table. The single method works in two phases. First it totals the children of
' matching export rows. Then it totals children listed in a mapping table and writes the result to
' a target node found through a link table. Each total is a signed sum of three amounts held in
' child cell tags, and every node it reaches leads to a recursive call, so totals move upward. The
' shared state is the form's dt_taxonomy, dt_SaveData and _sourceTable, plus the grid reached
' through FindNodeByPath.
Imports App

Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' e is a taxonomy key. It is used as a filter value and, after NormalizeCode, as a code
    ''' prefix. The method returns nothing. Its results are grid cell values, rows appended to
    ''' _sourceTable, and replaced rows in dt_SaveData.
    ''' </summary>
    Private Sub RecalculateTaxonomyTotals(e As String)

        ' Any failure below ends the whole recalculation without a message, including an empty
        ' selection indexed with (0). Updates already made to the grid and tables stay in place,
        ' since nothing is rolled back.
        Try

            ' Only the first matching taxonomy row is used. When no row matches, indexing (0)
            ' throws and the outer Catch ends the method before anything changes.
            Dim drTaxonomy As DataRow = dt_taxonomy.Select(ManifestDataHolder.GetString2(359714) & SessionState.ToStr(e) & ManifestDataHolder.GetString2(12688))(0)

            ' These values are read once and then reused as filters. jtpTaxrNo and taxrRowNo pick
            ' the mapping rows in the second phase. taxrItemNo and jtiTaxNo limit which taxonomy
            ' rows count as children or targets there.
            Dim mittsu As String = StringConverter2.AsString(KeyConverter.ToKey(drTaxonomy.Item(ManifestDataHolder.GetString2(135666))))
            Dim jtpTaxrNo As String = StringConverter2.AsString(KeyConverter.ToKey(drTaxonomy.Item(ManifestDataHolder.GetString2(28060))))
            Dim jtiTaxNo As String = StringConverter2.AsString(KeyConverter.ToKey(drTaxonomy.Item(ManifestDataHolder.GetString2(36402))))
            Dim taxrItemNo As String = StringConverter2.AsString(KeyConverter.ToKey(drTaxonomy.Item(ManifestDataHolder.GetString2(81708))))
            Dim taxrRowNo As String = StringConverter2.AsString(KeyConverter.ToKey(drTaxonomy.Item(ManifestDataHolder.GetString2(27604))))

            ' taxonomyCode is used only in the first-phase filter. It joins the normalized key to
            ' a fixed suffix, so an export row must match both the raw key and this derived code.
            Dim taxonomyCode As String = NormalizeCode(e) & ManifestDataHolder.GetString2(359735)

            Dim dtExcel As DataTable = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(307736))
            ' Each matching export row names a parent node by its path column. An empty result
            ' skips the first phase entirely.
            Dim excelRows As DataRow() = dtExcel.Select(ManifestDataHolder.GetString2(359714) & SessionState.ToStr(e) & ManifestDataHolder.GetString2(359748) & taxonomyCode & ManifestDataHolder.GetString2(12688))

            For Each excelRow As DataRow In excelRows
                ' A DBNull in the path column makes CStr throw. Nothing inside the loop catches
                ' this, so the outer Catch ends the recalculation, and the second phase is skipped
                ' too.
                Dim matLetter As String = CStr(excelRow.Item(ManifestDataHolder.GetString2(157765)))
                ' When FindNodeByPath cannot resolve a path it yields Nothing, and that export row
                ' is skipped with no grid or table change.
                Dim matTreeNode As AdvancedDataGridView.TreeGridNode = FindNodeByPath(CStr(excelRow.Item(ManifestDataHolder.GetString2(157765))))

                ' The three sums restart at zero for every export row, so each parent node's
                ' totals come only from its own children.
                Dim initialDebitSum As Double = 0
                Dim debitSum As Double = 0
                Dim creditSum As Double = 0

                If Not matTreeNode Is Nothing Then

                    ' flg records whether any child holds entered data. Once one child sets it, it
                    ' stays set for the rest of the loop.
                    Dim flg As Boolean = False

                    ' Children are the export rows whose parent column equals this row's path, so
                    ' the same table serves as both the parent list and the child list.
                    Dim childRows As DataRow() = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(307736)).Select(ManifestDataHolder.GetString2(12669) & SessionState.ToStr(matLetter) & ManifestDataHolder.GetString2(12688))

                    For Each childRow As DataRow In childRows
                        Dim childLetter As String = CStr(childRow.Item(ManifestDataHolder.GetString2(21113)))
                        Dim childNode As AdvancedDataGridView.TreeGridNode = FindNodeByPath(childLetter)

                        If Not childNode Is Nothing Then
                            ' A child whose Tag cannot be turned into a Double is caught here,
                            ' so the other children are still summed. A child's amounts are
                            ' added to the totals only after all three cells have converted.
                            Try
                                '符号を確認する
                                If SessionState.Clean(childRow.Item(ManifestDataHolder.GetString2(219702))) = 1 Then
                                    ' Worked example: take a child with sign 1 and tags 100, 40,
                                    ' 10, plus a child with sign -1 and tags 30, 5, 5. The sums
                                    ' come to 70, 35 and 5. A sign other than 1 or -1 adds
                                    ' nothing, but that child still takes part in the input check
                                    ' below.
                                    Dim childInitial As Double = CDbl(childNode.Cells(ManifestKeyHolder.GetInt(206988)).Tag)
                                    Dim childDebit As Double = CDbl(childNode.Cells(ManifestKeyHolder.GetInt(206992)).Tag)
                                    Dim childCredit As Double = CDbl(childNode.Cells(ManifestKeyHolder.GetInt(206996)).Tag)
                                    initialDebitSum += childInitial
                                    debitSum += childDebit
                                    creditSum += childCredit
                                ElseIf SessionState.Clean(childRow.Item(ManifestDataHolder.GetString2(219702))) = -1 Then
                                    ' The negative branch reads its amounts through its own set of
                                    ' column keys, not the ones used in the positive branch, and
                                    ' then subtracts them.
                                    Dim childInitial As Double = CDbl(childNode.Cells(ManifestKeyHolder.GetInt(207008)).Tag)
                                    Dim childDebit As Double = CDbl(childNode.Cells(ManifestKeyHolder.GetInt(207012)).Tag)
                                    Dim childCredit As Double = CDbl(childNode.Cells(ManifestKeyHolder.GetInt(207016)).Tag)
                                    initialDebitSum -= childInitial
                                    debitSum -= childDebit
                                    creditSum -= childCredit
                                End If
                            Catch ex As Exception
                            End Try

                            '入力項目フラグチェック
                            If dt_SaveData.Select(ManifestDataHolder.GetString2(13509) & SessionState.ToKeyText(childNode.Tag(ManifestKeyHolder.GetInt(207028))) & ManifestDataHolder.GetString2(12688)).Length > 0 Or Not StringConverter2.AsString(SessionState.Clean(childNode.Cells(ManifestKeyHolder.GetInt(207036)).Tag)) = "" Or Not StringConverter2.AsString(SessionState.Clean(childNode.Cells(ManifestKeyHolder.GetInt(207048)).Tag)) = "" Or Not StringConverter2.AsString(SessionState.Clean(childNode.Cells(ManifestKeyHolder.GetInt(207060)).Tag)) = "" Then
                                ' The flag is set in two cases: dt_SaveData already holds a row
                                ' for the child's tag key, or any of three cell tags is non-empty
                                ' after cleaning. So a child whose amounts are all zero still
                                ' keeps the parent's values if something was entered for it.
                                flg = True
                            End If

                            If dt_SaveData.Select(ManifestDataHolder.GetString2(13509) & SessionState.ToKeyText(childNode.Tag(ManifestKeyHolder.GetInt(207084))) & ManifestDataHolder.GetString2(12688)).Length > 0 Or Not StringConverter2.AsString(SessionState.Clean(childNode.Cells(ManifestKeyHolder.GetInt(207092)).Tag)) = "" Then
                            End If
                        End If
                    Next

                    ' The cells are cleared and the saved rows are removed only when all three
                    ' sums are zero and no input flag is set.
                    If Not initialDebitSum = 0 Or Not debitSum = 0 Or Not creditSum = 0 Or flg Then
                        ' The sums are written even when they are zero, as long as flg is set. For
                        ' example, entered children worth 50 and -50 show 0 rather than blank. The
                        ' zero test is exact, so rounding leftovers from Double arithmetic count
                        ' as nonzero.
                        matTreeNode.Cells(ManifestKeyHolder.GetInt(207132)).Value = initialDebitSum
                        matTreeNode.Cells(ManifestKeyHolder.GetInt(207136)).Value = debitSum
                        matTreeNode.Cells(ManifestKeyHolder.GetInt(207140)).Value = creditSum

                        ' Both branches append the same three _sourceTable rows, keyed by the
                        ' node's tag values. Each row carries one of the default formats.
                        _sourceTable.Rows.Add("", matTreeNode.Tag(ManifestKeyHolder.GetInt(207164)), "", "", AppSettings.DefaultDateFormat)
                        _sourceTable.Rows.Add("", matTreeNode.Tag(ManifestKeyHolder.GetInt(207200)), "", "", AppSettings.DefaultNumberFormat)
                        _sourceTable.Rows.Add("", matTreeNode.Tag(ManifestKeyHolder.GetInt(207236)), "", "", AppSettings.DefaultCurrencyFormat)

                        ' Existing save rows for this node are removed before the new ones are
                        ' added. Repeated recalculation therefore replaces the node's saved
                        ' amounts instead of duplicating them.
                        Dim drDatas As DataRow() = dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(matTreeNode.Tag(ManifestKeyHolder.GetInt(207260))) & ManifestDataHolder.GetString2(12688))
                        For Each drData As DataRow In drDatas
                            RowDeleter.RemoveRow(drData)
                        Next
                        ' The accept call sits between the removal and the additions, so the
                        ' removal is settled before the three new rows are appended.
                        TableChangesAccepter.AcceptChanges(dt_SaveData)

                        '外貨、外貨レート、デビット・クレジットを保存
                        dt_SaveData.Rows.Add("", matTreeNode.Tag(ManifestKeyHolder.GetInt(207292)), "", "", initialDebitSum, AppSettings.DefaultDateFormat)
                        ' Each saved row carries one of the three sums, along with the same format
                        ' used for the matching _sourceTable row.
                        dt_SaveData.Rows.Add("", matTreeNode.Tag(ManifestKeyHolder.GetInt(207332)), "", "", debitSum, AppSettings.DefaultNumberFormat)
                        dt_SaveData.Rows.Add("", matTreeNode.Tag(ManifestKeyHolder.GetInt(207372)), "", "", creditSum, AppSettings.DefaultCurrencyFormat)
                    Else
                        ' Clearing writes an empty string, not zero. A parent with no nonzero
                        ' total and no entered child therefore shows blank cells.
                        matTreeNode.Cells(ManifestKeyHolder.GetInt(207392)).Value = ""
                        matTreeNode.Cells(ManifestKeyHolder.GetInt(207396)).Value = ""
                        matTreeNode.Cells(ManifestKeyHolder.GetInt(207400)).Value = ""

                        _sourceTable.Rows.Add("", matTreeNode.Tag(ManifestKeyHolder.GetInt(207424)), "", "", AppSettings.DefaultDateFormat)
                        _sourceTable.Rows.Add("", matTreeNode.Tag(ManifestKeyHolder.GetInt(207460)), "", "", AppSettings.DefaultNumberFormat)
                        _sourceTable.Rows.Add("", matTreeNode.Tag(ManifestKeyHolder.GetInt(207496)), "", "", AppSettings.DefaultCurrencyFormat)

                        ' In this branch the node's saved rows are removed and nothing is added
                        ' back.
                        Dim drDatas As DataRow() = dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(matTreeNode.Tag(ManifestKeyHolder.GetInt(207520))) & ManifestDataHolder.GetString2(12688))
                        For Each drData As DataRow In drDatas
                            RowDeleter.RemoveRow(drData)
                        Next
                    End If

                    ' This accept call runs after either branch, so removals in the clearing
                    ' branch are also settled before the recursion below.
                    TableChangesAccepter.AcceptChanges(dt_SaveData)

                    Try
                        ' When the normalized tag contains the fixed marker, UpdateNodeTotals
                        ' first refreshes the parent node's totals, and only then does the
                        ' recursion run. Any failure in this block is swallowed here, so the loop
                        ' continues with the next export row.
                        If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(matTreeNode.Tag(ManifestKeyHolder.GetInt(207540)))), ManifestDataHolder.GetString2(158472)) Then
                            UpdateNodeTotals(matTreeNode.Parent)

                            ' The recursive key depends on GetTaxonomyValue. If it finds something
                            ' for the tag value, that tag value is the key; otherwise the key is
                            ' the text form of another tag. Each recursive call repeats both
                            ' phases for its key, carrying the change upward.
                            If Not GetTaxonomyValue(CStr(matTreeNode.Tag(ManifestKeyHolder.GetInt(207552)))) = "" Then
                                RecalculateTaxonomyTotals(CStr(matTreeNode.Tag(ManifestKeyHolder.GetInt(207568))))
                            Else
                                RecalculateTaxonomyTotals(ValueTextConverter.GetText(matTreeNode.Tag(ManifestKeyHolder.GetInt(207580))))
                            End If
                        Else
                            If Not GetTaxonomyValue(CStr(matTreeNode.Tag(ManifestKeyHolder.GetInt(207592)))) = "" Then
                                RecalculateTaxonomyTotals(CStr(matTreeNode.Tag(ManifestKeyHolder.GetInt(207608))))
                            Else
                                RecalculateTaxonomyTotals(ValueTextConverter.GetText(matTreeNode.Tag(ManifestKeyHolder.GetInt(207620))))
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Next

            ' The second phase starts here. Each mapping row that matches the taxonomy row's row
            ' number and taxonomy number defines one group of children, and that group's totals go
            ' to a single target node.
            Dim dtMapping As DataTable = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(82950))
            Dim parentRows As DataRow() = dtMapping.Select(ManifestDataHolder.GetString2(28307) & SessionState.ToStr(taxrRowNo) & ManifestDataHolder.GetString2(359791) & SessionState.ToStr(jtpTaxrNo) & ManifestDataHolder.GetString2(12688))

            For Each parentRow As DataRow In parentRows
                Dim parentKey As Integer = CInt(parentRow.Item(ManifestDataHolder.GetString2(128536)))

                ' As in the first phase, the sums and inputFlg restart for each mapping row.
                Dim initialDebitSum As Double = 0
                Dim debitSum As Double = 0
                Dim creditSum As Double = 0
                Dim inputFlg As Boolean = False

                Dim targetId As String
                Dim targetText As String

                ' Children are the mapping rows selected by the parent row's key, which is
                ' appended to the filter text directly.
                Dim childRows As DataRow() = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(82950)).Select(CStr(ManifestDataHolder.GetString2(26021) & parentRow.Item(ManifestDataHolder.GetString2(128536))))

                For Each childRow As DataRow In childRows
                    Dim childParentId As String = CStr(childRow.Item(ManifestDataHolder.GetString2(27604)))

                    ' A child counts only if dt_taxonomy has a row for its id with the same item
                    ' number and taxonomy number as the starting taxonomy row. The same query runs
                    ' again below to fetch that row's path.
                    If dt_taxonomy.Select(ManifestDataHolder.GetString2(28307) & SessionState.ToStr(childParentId) & ManifestDataHolder.GetString2(28143) & SessionState.ToStr(taxrItemNo) & ManifestDataHolder.GetString2(359900) & SessionState.ToStr(jtiTaxNo) & ManifestDataHolder.GetString2(12688)).Length > 0 Then

                        Dim childNode As AdvancedDataGridView.TreeGridNode = FindNodeByPath(CStr(dt_taxonomy.Select(ManifestDataHolder.GetString2(28307) & SessionState.ToStr(childParentId) & ManifestDataHolder.GetString2(28143) & SessionState.ToStr(taxrItemNo) & ManifestDataHolder.GetString2(359900) & jtiTaxNo & ManifestDataHolder.GetString2(12688))(0).Item(ManifestDataHolder.GetString2(21113))))

                        If Not childNode Is Nothing Then
                            ' The Try covers only the sums, so a conversion error does not
                            ' skip the input check for that child. As in the first phase, a
                            ' child's amounts are added only after all three cells converted.
                            Try
                                '符号を確認する
                                If SessionState.Clean(childRow.Item(ManifestDataHolder.GetString2(219702))) = 1 Then
                                    ' This is the same signed sum as in the first phase. Sign 1
                                    ' adds, sign -1 subtracts through its own column keys, and any
                                    ' other sign adds nothing.
                                    Dim childInitial As Double = CDbl(childNode.Cells(ManifestKeyHolder.GetInt(207768)).Tag)
                                    Dim childDebit As Double = CDbl(childNode.Cells(ManifestKeyHolder.GetInt(207772)).Tag)
                                    Dim childCredit As Double = CDbl(childNode.Cells(ManifestKeyHolder.GetInt(207776)).Tag)
                                    initialDebitSum += childInitial
                                    debitSum += childDebit
                                    creditSum += childCredit
                                ElseIf SessionState.Clean(childRow.Item(ManifestDataHolder.GetString2(219702))) = -1 Then
                                    Dim childInitial As Double = CDbl(childNode.Cells(ManifestKeyHolder.GetInt(207788)).Tag)
                                    Dim childDebit As Double = CDbl(childNode.Cells(ManifestKeyHolder.GetInt(207792)).Tag)
                                    Dim childCredit As Double = CDbl(childNode.Cells(ManifestKeyHolder.GetInt(207796)).Tag)
                                    initialDebitSum -= childInitial
                                    debitSum -= childDebit
                                    creditSum -= childCredit
                                End If
                            Catch ex As Exception
                            End Try

                            '入力項目フラグチェック
                            If dt_SaveData.Select(ManifestDataHolder.GetString2(13509) & SessionState.ToKeyText(childNode.Tag(ManifestKeyHolder.GetInt(207808))) & ManifestDataHolder.GetString2(12688)).Length > 0 Or Not StringConverter2.AsString(SessionState.Clean(childNode.Cells(ManifestKeyHolder.GetInt(207816)).Tag)) = "" Or Not StringConverter2.AsString(SessionState.Clean(childNode.Cells(ManifestKeyHolder.GetInt(207828)).Tag)) = "" Or Not StringConverter2.AsString(SessionState.Clean(childNode.Cells(ManifestKeyHolder.GetInt(207840)).Tag)) = "" Then
                                ' inputFlg uses the same test as flg in the first phase: a saved
                                ' row for the child, or any of three non-empty cell tags.
                                inputFlg = True
                            End If
                        End If
                    End If
                Next

                ' The target comes from another mapping row selected by the parent key. If none
                ' matches, indexing (0) throws and the outer Catch ends the method, so any
                ' remaining mapping rows are skipped.
                targetId = CStr(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(82950)).Select(CStr(ManifestDataHolder.GetString2(46450) & parentRow.Item(ManifestDataHolder.GetString2(128536))))(0).Item(ManifestDataHolder.GetString2(359927)))
                targetText = CStr(AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(82950)).Select(CStr(ManifestDataHolder.GetString2(46450) & parentRow.Item(ManifestDataHolder.GetString2(128536))))(0).Item(ManifestDataHolder.GetString2(28060)))

                Dim dtLink As DataTable = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(20559))
                ' The pair of target id and text must have a row in the link table, and the target
                ' id is then replaced by that row's linked value. Without a link row, this group's
                ' totals are computed but written nowhere.
                If dtLink.Select(ManifestDataHolder.GetString2(28307) & SessionState.ToStr(targetId) & ManifestDataHolder.GetString2(27805) & SessionState.ToStr(targetText) & ManifestDataHolder.GetString2(12688)).Length > 0 Then

                    Dim dtLinkRows As DataTable = AppSettings.ExportData.Tables(ManifestDataHolder.GetString2(20559))
                    targetId = CStr(dtLinkRows.Select(ManifestDataHolder.GetString2(28307) & SessionState.ToStr(targetId) & ManifestDataHolder.GetString2(27805) & SessionState.ToStr(targetText) & ManifestDataHolder.GetString2(12688))(0).Item(ManifestDataHolder.GetString2(21130)))

                    ' Before anything is written, the linked id must resolve in dt_taxonomy under
                    ' the same item and taxonomy numbers, and its path must resolve to a grid
                    ' node.
                    If dt_taxonomy.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(targetId) & ManifestDataHolder.GetString2(28143) & SessionState.ToStr(taxrItemNo) & ManifestDataHolder.GetString2(359900) & jtiTaxNo & ManifestDataHolder.GetString2(12688)).Length > 0 Then

                        Dim targetNode As AdvancedDataGridView.TreeGridNode = FindNodeByPath(CStr(dt_taxonomy.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(targetId) & ManifestDataHolder.GetString2(28143) & SessionState.ToStr(taxrItemNo) & ManifestDataHolder.GetString2(359900) & jtiTaxNo & ManifestDataHolder.GetString2(12688))(0).Item(ManifestDataHolder.GetString2(21113))))

                        If Not targetNode Is Nothing Then

                            ' As in the first phase, a nonzero creditSum on its own is enough
                            ' to keep the values.
                            If Not initialDebitSum = 0 Or Not debitSum = 0 Or Not creditSum = 0 Or inputFlg Then
                                ' Writing the cells, logging to _sourceTable and replacing saved
                                ' rows follow the same steps as the first phase, here applied to
                                ' the target node.
                                targetNode.Cells(ManifestKeyHolder.GetInt(208032)).Value = initialDebitSum
                                targetNode.Cells(ManifestKeyHolder.GetInt(208036)).Value = debitSum
                                targetNode.Cells(ManifestKeyHolder.GetInt(208040)).Value = creditSum

                                _sourceTable.Rows.Add("", targetNode.Tag(ManifestKeyHolder.GetInt(208064)), "", "", AppSettings.DefaultDateFormat)
                                _sourceTable.Rows.Add("", targetNode.Tag(ManifestKeyHolder.GetInt(208100)), "", "", AppSettings.DefaultNumberFormat)
                                _sourceTable.Rows.Add("", targetNode.Tag(ManifestKeyHolder.GetInt(208136)), "", "", AppSettings.DefaultCurrencyFormat)

                                Dim drDatas As DataRow() = dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(targetNode.Tag(ManifestKeyHolder.GetInt(208160))) & ManifestDataHolder.GetString2(12688))
                                For Each drData As DataRow In drDatas
                                    RowDeleter.RemoveRow(drData)
                                Next
                                TableChangesAccepter.AcceptChanges(dt_SaveData)

                                '外貨、外貨レート、デビット・クレジットを保存
                                dt_SaveData.Rows.Add("", targetNode.Tag(ManifestKeyHolder.GetInt(208192)), "", "", initialDebitSum, AppSettings.DefaultDateFormat)
                                dt_SaveData.Rows.Add("", targetNode.Tag(ManifestKeyHolder.GetInt(208232)), "", "", debitSum, AppSettings.DefaultNumberFormat)
                                dt_SaveData.Rows.Add("", targetNode.Tag(ManifestKeyHolder.GetInt(208272)), "", "", creditSum, AppSettings.DefaultCurrencyFormat)
                                ' A second accept call settles the three new save rows.
                                TableChangesAccepter.AcceptChanges(dt_SaveData)
                            Else
                                ' Clearing the target blanks its cells and removes its save rows,
                                ' with nothing added back.
                                targetNode.Cells(ManifestKeyHolder.GetInt(208292)).Value = ""
                                targetNode.Cells(ManifestKeyHolder.GetInt(208296)).Value = ""
                                targetNode.Cells(ManifestKeyHolder.GetInt(208040)).Value = ""

                                _sourceTable.Rows.Add("", targetNode.Tag(ManifestKeyHolder.GetInt(208320)), "", "", AppSettings.DefaultDateFormat)
                                _sourceTable.Rows.Add("", targetNode.Tag(ManifestKeyHolder.GetInt(208356)), "", "", AppSettings.DefaultNumberFormat)
                                _sourceTable.Rows.Add("", targetNode.Tag(ManifestKeyHolder.GetInt(208392)), "", "", AppSettings.DefaultCurrencyFormat)

                                Dim drDatas As DataRow() = dt_SaveData.Select(ManifestDataHolder.GetString2(12716) & SessionState.ToStr(targetNode.Tag(ManifestKeyHolder.GetInt(208416))) & ManifestDataHolder.GetString2(12688))
                                For Each drData As DataRow In drDatas
                                    RowDeleter.RemoveRow(drData)
                                Next
                            End If

                            Try
                                ' Propagation mirrors the first phase. UpdateNodeTotals may run on
                                ' the parent, then a recursive call follows, keyed by the target's
                                ' tag. Any failure is swallowed, so the next mapping row is still
                                ' processed.
                                If StringMatcher.Contains(TextNormalizer.Normalize(KeyConverter.ToKey(targetNode.Tag(ManifestKeyHolder.GetInt(208436)))), ManifestDataHolder.GetString2(158472)) Then
                                    UpdateNodeTotals(targetNode.Parent)

                                    If Not GetTaxonomyValue(CStr(targetNode.Tag(ManifestKeyHolder.GetInt(208448)))) = "" Then
                                        RecalculateTaxonomyTotals(CStr(targetNode.Tag(ManifestKeyHolder.GetInt(208464))))
                                    Else
                                        RecalculateTaxonomyTotals(ValueTextConverter.GetText(targetNode.Tag(ManifestKeyHolder.GetInt(208476))))
                                    End If
                                Else
                                    If Not GetTaxonomyValue(CStr(targetNode.Tag(ManifestKeyHolder.GetInt(208488)))) = "" Then
                                        RecalculateTaxonomyTotals(CStr(targetNode.Tag(ManifestKeyHolder.GetInt(208504))))
                                    Else
                                        RecalculateTaxonomyTotals(ValueTextConverter.GetText(targetNode.Tag(ManifestKeyHolder.GetInt(208516))))
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
        End Try

    End Sub

End Class
