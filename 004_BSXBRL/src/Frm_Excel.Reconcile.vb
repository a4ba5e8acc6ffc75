' Reconciles one tree-grid row against totals rebuilt from other data, then recolours that row and
' its parent to show the outcome. ReconcileGridNodes matches a cell of the node against a chain of
' patterns to pick where the original and current totals come from: a LoadDoubleBy* helper, a
' filtered load, or signed sums of DataTable.Compute results over rows of the
' AppSettings.ExportData dataset. One pattern can move the work to a node found by FindNodeByPath
' and rerun the loop there. If two cells pass the empty-string test and both totals still hold
' their starting constants, the node and its parent only get a font and colour refresh. Otherwise
' the formatted totals are compared with the row's own amounts, and both rows get DefaultStyle on
' a match or AlertStyle on a mismatch.
Imports AdvancedDataGridView
Imports App

Partial Public Class Frm_Excel
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loops only to allow one hand-off to another node. Every path through the Do body ends in
    ''' Exit Do unless the path-redirect branch runs Continue Do, and parentNode stays the same
    ''' throughout.
    ''' </summary>
    Private Sub ReconcileGridNodes(parentNode As TreeGridNode, node As TreeGridNode)

        ' Totals rebuilt for the original and current sides, selected by AppSettings.Original and
        ' AppSettings.Current.
        Dim originalTotal As Double
        Dim currentTotal As Double
        ' Amounts already stored in the row, which the rebuilt totals are checked against at the
        ' end.
        Dim originalCellAmount As Double
        Dim currentCellAmount As Double

        Do
            ' Both totals are reset to their starting constants on every pass, so a Continue Do to
            ' a new node keeps nothing from the previous node.
            originalTotal = ManifestKeyHolder.GetConstant(227432)
            currentTotal = ManifestKeyHolder.GetConstant(227440)
            ' Read before the pattern tests and read again on each pass, so after a redirect they
            ' belong to the new node, not the first one.
            originalCellAmount = NumberConverter.Format(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(227448)).Value))
            currentCellAmount = NumberConverter.Format(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(227452)).Value))

            ' The ElseIf chain runs only the first pattern that matches. The first two patterns
            ' both use LoadDoubleByCode, so they give the same totals.
            If ConditionalEqualityChecker.IsLike(node.Cells(ManifestKeyHolder.GetInt(227456)).Value, ManifestDataHolder.GetString2(12913), ManifestKeyHolder.GetInt(227460) <> 0) Then
                originalTotal = LoadDoubleByCode(AppSettings.Original)
                currentTotal = LoadDoubleByCode(AppSettings.Current)
            ElseIf ConditionalEqualityChecker.IsLike(node.Cells(ManifestKeyHolder.GetInt(227464)).Value, ManifestDataHolder.GetString2(375774), ManifestKeyHolder.GetInt(227468) <> 0) Then
                originalTotal = LoadDoubleByCode(AppSettings.Original)
                currentTotal = LoadDoubleByCode(AppSettings.Current)
            ElseIf ConditionalEqualityChecker.IsLike(node.Cells(ManifestKeyHolder.GetInt(227472)).Value, ManifestDataHolder.GetString2(13008), ManifestKeyHolder.GetInt(227476) <> 0) Then
                originalTotal = LoadDoubleByKey(AppSettings.Original)
                currentTotal = LoadDoubleByKey(AppSettings.Current)
            ElseIf ConditionalEqualityChecker.IsLike(node.Cells(ManifestKeyHolder.GetInt(227480)).Value, ManifestDataHolder.GetString2(13191), ManifestKeyHolder.GetInt(227484) <> 0) Then
                originalTotal = LoadDoubleByName(AppSettings.Original)
                currentTotal = LoadDoubleByName(AppSettings.Current)
            ElseIf ConditionalEqualityChecker.IsLike(node.Cells(ManifestKeyHolder.GetInt(227488)).Value, ManifestDataHolder.GetString2(13307), ManifestKeyHolder.GetInt(227492) <> 0) Then
                originalTotal = LoadDoubleByMode(AppSettings.Original)
                currentTotal = LoadDoubleByMode(AppSettings.Current)
            ElseIf ConditionalEqualityChecker.IsLike(node.Cells(ManifestKeyHolder.GetInt(227496)).Value, ManifestDataHolder.GetString2(13367), ManifestKeyHolder.GetInt(227500) <> 0) Then
                originalTotal = LoadDoubleByAltMode(AppSettings.Original)
                currentTotal = LoadDoubleByAltMode(AppSettings.Current)
            ElseIf ConditionalEqualityChecker.IsLike(node.Cells(ManifestKeyHolder.GetInt(227504)).Value, ManifestDataHolder.GetString2(375799), ManifestKeyHolder.GetInt(227508) <> 0) Then
                ' The three filtered branches differ only in the filter and value texts they pass
                ' to LoadDoubleByFilter. Each side uses the same pair, so original and current are
                ' filtered alike.
                Dim firstValueText As String = ManifestDataHolder.GetString2(375856)
                Dim firstFilterText As String = ManifestDataHolder.GetString2(375949)
                originalTotal = LoadDoubleByFilter(AppSettings.Original, firstFilterText, firstValueText)
                currentTotal = LoadDoubleByFilter(AppSettings.Current, firstFilterText, firstValueText)
            ElseIf ConditionalEqualityChecker.IsLike(node.Cells(ManifestKeyHolder.GetInt(227512)).Value, ManifestDataHolder.GetString2(376024), ManifestKeyHolder.GetInt(227516) <> 0) Then
                Dim secondValueText As String = ManifestDataHolder.GetString2(376109)
                Dim secondFilterText As String = ManifestDataHolder.GetString2(376230)
                originalTotal = LoadDoubleByFilter(AppSettings.Original, secondFilterText, secondValueText)
                currentTotal = LoadDoubleByFilter(AppSettings.Current, secondFilterText, secondValueText)
            ElseIf ConditionalEqualityChecker.IsLike(node.Cells(ManifestKeyHolder.GetInt(227520)).Value, ManifestDataHolder.GetString2(376333), ManifestKeyHolder.GetInt(227524) <> 0) Then
                Dim thirdValueText As String = ManifestDataHolder.GetString2(376434)
                Dim thirdFilterText As String = ManifestDataHolder.GetString2(376572)
                originalTotal = LoadDoubleByFilter(AppSettings.Original, thirdFilterText, thirdValueText)
                currentTotal = LoadDoubleByFilter(AppSettings.Current, thirdFilterText, thirdValueText)
            ElseIf ConditionalEqualityChecker.IsLike(node.Cells(ManifestKeyHolder.GetInt(227528)).Value, ManifestDataHolder.GetString2(15786), ManifestKeyHolder.GetInt(227532) <> 0) Then
                ' Picks rows from the code table with a filter built as prefix, key text and
                ' suffix, and then adjusts the starting totals with a signed amount per row.
                Dim fixedRows As DataRow() = DataSetAccessor.GetTables(AppSettings.ExportData).Tables(ManifestDataHolder.GetString2(307736)).Select(ManifestDataHolder.GetString2(12669) & SessionState.ToStr(ManifestDataHolder.GetString2(376691)) & ManifestDataHolder.GetString2(12688))
                ' The sign column of each row is compared with two constants: the first match
                ' subtracts the computed amount and the second adds it. A row that matches neither
                ' leaves the totals unchanged.
                For Each fixedRow As DataRow In fixedRows
                    ' Original and current sides have separate Try blocks, so a failing Compute on
                    ' one side does not skip the other side for the same row.
                    Try
                        ' The amount is a DataTable.Compute over the second table, filtered by
                        ' this row's key column plus the side selector. It is recomputed for each
                        ' row and each side.
                        If NumberConverter.Format(SessionState.Clean(fixedRow(ManifestDataHolder.GetString2(376993)))) = ManifestKeyHolder.GetConstant(227540) Then
                            originalTotal -= NumberConverter.Format(SessionState.Clean(DataSetAccessor.GetTables(AppSettings.ExportData).Tables(ManifestDataHolder.GetString2(12130)).Compute(ManifestDataHolder.GetString2(360625), ManifestDataHolder.GetString2(12716) & SessionState.ToStr(SessionState.Clean(fixedRow(ManifestDataHolder.GetString2(21113)))) & ManifestDataHolder.GetString2(21329) & AppSettings.Original)))
                        ElseIf NumberConverter.Format(SessionState.Clean(fixedRow(ManifestDataHolder.GetString2(376993)))) = ManifestKeyHolder.GetConstant(227548) Then
                            originalTotal += NumberConverter.Format(SessionState.Clean(DataSetAccessor.GetTables(AppSettings.ExportData).Tables(ManifestDataHolder.GetString2(12130)).Compute(ManifestDataHolder.GetString2(360625), ManifestDataHolder.GetString2(12716) & SessionState.ToStr(SessionState.Clean(fixedRow(ManifestDataHolder.GetString2(21113)))) & ManifestDataHolder.GetString2(21329) & AppSettings.Original)))
                        End If
                    Catch ex As Exception
                        ' A row whose lookup throws adds a fixed constant to the total instead of
                        ' its computed amount, and the loop goes on to the next row.
                        originalTotal += ManifestKeyHolder.GetConstant(227564)
                    End Try

                    Try
                        If NumberConverter.Format(SessionState.Clean(fixedRow(ManifestDataHolder.GetString2(376993)))) = ManifestKeyHolder.GetConstant(227572) Then
                            currentTotal -= NumberConverter.Format(SessionState.Clean(DataSetAccessor.GetTables(AppSettings.ExportData).Tables(ManifestDataHolder.GetString2(12130)).Compute(ManifestDataHolder.GetString2(360625), ManifestDataHolder.GetString2(12716) & SessionState.ToStr(SessionState.Clean(fixedRow(ManifestDataHolder.GetString2(21113)))) & ManifestDataHolder.GetString2(21329) & AppSettings.Current)))
                        ElseIf NumberConverter.Format(SessionState.Clean(fixedRow(ManifestDataHolder.GetString2(376993)))) = ManifestKeyHolder.GetConstant(227580) Then
                            currentTotal += NumberConverter.Format(SessionState.Clean(DataSetAccessor.GetTables(AppSettings.ExportData).Tables(ManifestDataHolder.GetString2(12130)).Compute(ManifestDataHolder.GetString2(360625), ManifestDataHolder.GetString2(12716) & SessionState.ToStr(SessionState.Clean(fixedRow(ManifestDataHolder.GetString2(21113)))) & ManifestDataHolder.GetString2(21329) & AppSettings.Current)))
                        End If
                    Catch ex As Exception
                        currentTotal += ManifestKeyHolder.GetConstant(227588)
                    End Try
                Next
            Else
                ' Default path when no pattern matched: the code table is filtered by a key read
                ' from the node's own cells, not by a fixed key text.
                Dim codeTable As DataTable = DataSetAccessor.GetTables(AppSettings.ExportData).Tables(ManifestDataHolder.GetString2(307736))
                Dim filterPrefix As String = ManifestDataHolder.GetString2(12669)
                Dim nodeCells As Object = NodeAccessor.GetCells(node)
                ' Builds the argument array for a late-bound indexer read: the array length and
                ' the single filled slot both come from ManifestKeyHolder values.
                Dim codeArgs(ManifestKeyHolder.GetInt(227600) - 1) As Object
                codeArgs(ManifestKeyHolder.GetInt(227604)) = ManifestKeyHolder.GetInt(227608)
                ' LateIndexReader.InvokeGet reads the cell value through that array, and the value
                ' goes between the same prefix and suffix as the fixed-key filter.
                Dim codeRows As DataRow() = codeTable.Select(filterPrefix & SessionState.ToStr(LateIndexReader.InvokeGet(nodeCells, codeArgs, Nothing)) & ManifestDataHolder.GetString2(12688))
                ' Works like the fixed-key loop, but the first constant adds and the second
                ' subtracts. Example: two rows, one matching the first constant with Compute 100
                ' and one matching the second with Compute 40, end at the start value + 100 − 40.
                For Each codeRow As DataRow In codeRows
                    Try
                        If NumberConverter.Format(SessionState.Clean(codeRow(ManifestDataHolder.GetString2(376993)))) = ManifestKeyHolder.GetConstant(227616) Then
                            originalTotal += NumberConverter.Format(SessionState.Clean(DataSetAccessor.GetTables(AppSettings.ExportData).Tables(ManifestDataHolder.GetString2(12130)).Compute(ManifestDataHolder.GetString2(360625), ManifestDataHolder.GetString2(12716) & SessionState.ToStr(SessionState.Clean(codeRow(ManifestDataHolder.GetString2(21113)))) & ManifestDataHolder.GetString2(21329) & AppSettings.Original)))
                        ElseIf NumberConverter.Format(SessionState.Clean(codeRow(ManifestDataHolder.GetString2(376993)))) = ManifestKeyHolder.GetConstant(227624) Then
                            originalTotal -= NumberConverter.Format(SessionState.Clean(DataSetAccessor.GetTables(AppSettings.ExportData).Tables(ManifestDataHolder.GetString2(12130)).Compute(ManifestDataHolder.GetString2(360625), ManifestDataHolder.GetString2(12716) & SessionState.ToStr(SessionState.Clean(codeRow(ManifestDataHolder.GetString2(21113)))) & ManifestDataHolder.GetString2(21329) & AppSettings.Original)))
                        End If
                    Catch ex As Exception
                        ' As in the fixed-key loop, a failed lookup adds a constant and the
                        ' remaining rows are still processed.
                        originalTotal += ManifestKeyHolder.GetConstant(227640)
                    End Try

                    ' Current side, done separately so its failures stay apart from the original
                    ' side.
                    Try
                        If NumberConverter.Format(SessionState.Clean(codeRow(ManifestDataHolder.GetString2(376993)))) = ManifestKeyHolder.GetConstant(227648) Then
                            currentTotal += NumberConverter.Format(SessionState.Clean(DataSetAccessor.GetTables(AppSettings.ExportData).Tables(ManifestDataHolder.GetString2(12130)).Compute(ManifestDataHolder.GetString2(360625), ManifestDataHolder.GetString2(12716) & SessionState.ToStr(SessionState.Clean(codeRow(ManifestDataHolder.GetString2(21113)))) & ManifestDataHolder.GetString2(21329) & AppSettings.Current)))
                        ElseIf NumberConverter.Format(SessionState.Clean(codeRow(ManifestDataHolder.GetString2(376993)))) = ManifestKeyHolder.GetConstant(227656) Then
                            currentTotal -= NumberConverter.Format(SessionState.Clean(DataSetAccessor.GetTables(AppSettings.ExportData).Tables(ManifestDataHolder.GetString2(12130)).Compute(ManifestDataHolder.GetString2(360625), ManifestDataHolder.GetString2(12716) & SessionState.ToStr(SessionState.Clean(codeRow(ManifestDataHolder.GetString2(21113)))) & ManifestDataHolder.GetString2(21329) & AppSettings.Current)))
                        End If
                    Catch ex As Exception
                        currentTotal += ManifestKeyHolder.GetConstant(227664)
                    End Try
                Next

                ' A further pattern applies only on this default path, after the totals are
                ' summed. It either redirects to a node found by path or restyles that path node.
                If ConditionalEqualityChecker.IsLike(node.Cells(ManifestKeyHolder.GetInt(227676)).Value, ManifestDataHolder.GetString2(14705), ManifestKeyHolder.GetInt(227680) <> 0) Then
                    ' VB And evaluates both operands, so the cell is always read and compared even
                    ' when the total test already failed.
                    If originalTotal < ManifestKeyHolder.GetConstant(227684) And App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(227692)).Value)), "", ManifestKeyHolder.GetInt(227696) <> 0) = ManifestKeyHolder.GetInt(227700) Then
                        ' Refreshes the node's font before the colour is chosen, as the later
                        ' blocks also do for each node they recolour.
                        ToggleNodeFontFallback(node)
                        Dim loopCells As Object = NodeAccessor.GetCells(node)
                        Dim loopArgs(ManifestKeyHolder.GetInt(227704) - 1) As Object
                        loopArgs(ManifestKeyHolder.GetInt(227708)) = ManifestKeyHolder.GetInt(227712)
                        ' Turns a substring test on the normalized cell text into a Boolean, by
                        ' mapping the test result to 1 or 0 and comparing it with a constant.
                        Dim loopMarked As Boolean = If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(LateIndexReader.InvokeGet(loopCells, loopArgs, Nothing)))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(227716)
                        Dim loopFlagCells As Object = NodeAccessor.GetCells(node)
                        Dim loopFlagArgs(ManifestKeyHolder.GetInt(227720) - 1) As Object
                        loopFlagArgs(ManifestKeyHolder.GetInt(227724)) = ManifestKeyHolder.GetInt(227728)
                        ' Precedence makes this (loopMarked And secondTest) Or node.HasChildren,
                        ' so a node with children always takes the default-colour branch.
                        If loopMarked And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(LateIndexReader.InvokeGet(loopFlagCells, loopFlagArgs, Nothing)))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(227732) Or node.HasChildren Then
                            ' Passes the cell style with the default colour from
                            ' NodeStyleColorProvider.
                            ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(node.Cells(ManifestKeyHolder.GetInt(227736))), NodeStyleColorProvider.CreateDefault())
                        Else
                            ' Otherwise the colour passed is read from the style of a cell of the
                            ' same node.
                            ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(node.Cells(ManifestKeyHolder.GetInt(227740))), StyleColorReader.GetColor(CellStyleGetter.GetStyle(node.Cells(ManifestKeyHolder.GetInt(227744)))))
                        End If
                        ' The path text is fixed, so FindNodeByPath is asked for the same target
                        ' on every pass.
                        Dim nextPath As String = ManifestDataHolder.GetString2(377012)
                        Dim nextNode As TreeGridNode = FindNodeByPath(nextPath)
                        ' If the path resolves to the node already being handled, the loop stops
                        ' here instead of repeating it forever. The end-of-method checks then run
                        ' for this node.
                        If nextNode Is node Then Exit Do
                        ' Only node changes: parentNode still refers to the original parent, so
                        ' the final styling pairs the new node with that parent.
                        node = nextNode
                        ' Goes back to the top of the loop, which resets the totals and rereads
                        ' the amounts for the new node.
                        Continue Do
                    End If

                    ' Reached when the redirect test fails: the node found by the same path is
                    ' restyled in place, and control then drops to Exit Do.
                    Dim pathText As String = ManifestDataHolder.GetString2(377012)
                    Dim pathNode As Object = FindNodeByPath(pathText)
                    ' FindNodeByPath's result is held as Object for the late-bound calls below and
                    ' cast back to TreeGridNode only for the font helper.
                    ToggleNodeFontFallback(CType(pathNode, TreeGridNode))
                    Dim markTarget As Object = pathNode
                    Dim markMember As String = ManifestDataHolder.GetString2(81721)
                    Dim markArgs(ManifestKeyHolder.GetInt(227748) - 1) As Object
                    markArgs(ManifestKeyHolder.GetInt(227752)) = ManifestKeyHolder.GetInt(227756)
                    ' Same marked test as for grid nodes, but the cell text comes from a named
                    ' member called through MemberInvoker2.InvokeSheetMember instead of an indexer
                    ' read.
                    Dim pathMarked As Boolean = If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(MemberInvoker2.InvokeSheetMember(markTarget, Nothing, markMember, markArgs, Nothing, Nothing, Nothing)))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(227760)
                    Dim flagTarget As Object = pathNode
                    Dim flagMember As String = ManifestDataHolder.GetString2(81721)
                    Dim flagArgs(ManifestKeyHolder.GetInt(227764) - 1) As Object
                    flagArgs(ManifestKeyHolder.GetInt(227768)) = ManifestKeyHolder.GetInt(227772)
                    ' Uses BoolConverter.Combine to join the marked-and-flag test with a
                    ' ValueEqualityChecker test on another member of the path node, called with no
                    ' arguments. BoolConverter2 turns the result into a Boolean.
                    If BoolConverter2.ToBool(BoolConverter.Combine(pathMarked And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(MemberInvoker2.InvokeSheetMember(flagTarget, Nothing, flagMember, flagArgs, Nothing, Nothing, Nothing)))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(227776), ValueEqualityChecker.AreEqual(MemberInvoker2.InvokeSheetMember(pathNode, Nothing, ManifestDataHolder.GetString2(377262), New Object(ManifestKeyHolder.GetInt(227780) - 1) {}, Nothing, Nothing, Nothing), ManifestKeyHolder.GetInt(227784) <> 0, ManifestKeyHolder.GetInt(227788) <> 0))) Then
                        Dim headerTarget As Object = pathNode
                        Dim headerMember As String = ManifestDataHolder.GetString2(295701)
                        Dim headerArgs(ManifestKeyHolder.GetInt(227792) - 1) As Object
                        headerArgs(ManifestKeyHolder.GetInt(227796)) = ManifestKeyHolder.GetInt(227800)
                        ' Walks a two-step member chain on the path node (indexed member, then a
                        ' member of its result) to reach the object whose colour member is then
                        ' set.
                        Dim headerStyle As Object = MemberInvoker2.InvokeSheetMember(MemberInvoker2.InvokeSheetMember(headerTarget, Nothing, headerMember, headerArgs, Nothing, Nothing, Nothing), Nothing, ManifestDataHolder.GetString2(377285), New Object(ManifestKeyHolder.GetInt(227804) - 1) {}, Nothing, Nothing, Nothing)
                        Dim headerSetMember As String = ManifestDataHolder.GetString2(377296)
                        Dim headerSetArgs(ManifestKeyHolder.GetInt(227808) - 1) As Object
                        headerSetArgs(ManifestKeyHolder.GetInt(227812)) = NodeStyleColorProvider.CreateDefault()
                        ' Writes the default colour into that member through
                        ' LateComplexSetter.InvokeSet.
                        LateComplexSetter.InvokeSet(headerStyle, Nothing, headerSetMember, headerSetArgs, Nothing, Nothing, ManifestKeyHolder.GetInt(227816) <> 0, ManifestKeyHolder.GetInt(227820) <> 0)
                    Else
                        ' Builds the same member chain as the other branch, but the value written
                        ' is not the default colour.
                        Dim plainTarget As Object = pathNode
                        Dim plainMember As String = ManifestDataHolder.GetString2(295701)
                        Dim plainArgs(ManifestKeyHolder.GetInt(227824) - 1) As Object
                        plainArgs(ManifestKeyHolder.GetInt(227828)) = ManifestKeyHolder.GetInt(227832)
                        Dim plainStyle As Object = MemberInvoker2.InvokeSheetMember(MemberInvoker2.InvokeSheetMember(plainTarget, Nothing, plainMember, plainArgs, Nothing, Nothing, Nothing), Nothing, ManifestDataHolder.GetString2(377285), New Object(ManifestKeyHolder.GetInt(227836) - 1) {}, Nothing, Nothing, Nothing)
                        Dim plainSetMember As String = ManifestDataHolder.GetString2(377296)
                        Dim plainSetArgs(ManifestKeyHolder.GetInt(227840) - 1) As Object
                        ' Slot in the setter argument array that receives the copied value.
                        Dim plainSetIndex As Integer = ManifestKeyHolder.GetInt(227844)
                        Dim sourceTarget As Object = pathNode
                        Dim sourceMember As String = ManifestDataHolder.GetString2(295701)
                        Dim sourceArgs(ManifestKeyHolder.GetInt(227848) - 1) As Object
                        sourceArgs(ManifestKeyHolder.GetInt(227852)) = ManifestKeyHolder.GetInt(227856)
                        ' Reads the colour member through the same chain, addressed with
                        ' sourceArgs. The path node's own style therefore supplies the value
                        ' written back.
                        plainSetArgs(plainSetIndex) = MemberInvoker2.InvokeSheetMember(MemberInvoker2.InvokeSheetMember(MemberInvoker2.InvokeSheetMember(sourceTarget, Nothing, sourceMember, sourceArgs, Nothing, Nothing, Nothing), Nothing, ManifestDataHolder.GetString2(377285), New Object(ManifestKeyHolder.GetInt(227860) - 1) {}, Nothing, Nothing, Nothing), Nothing, ManifestDataHolder.GetString2(377296), New Object(ManifestKeyHolder.GetInt(227864) - 1) {}, Nothing, Nothing, Nothing)
                        ' Writes the copied value into the target chain's member with the same
                        ' setter call as the default branch.
                        LateComplexSetter.InvokeSet(plainStyle, Nothing, plainSetMember, plainSetArgs, Nothing, Nothing, ManifestKeyHolder.GetInt(227868) <> 0, ManifestKeyHolder.GetInt(227872) <> 0)
                    End If
                End If
            End If
            ' Ends the single pass for every branch that did not Continue Do.
            Exit Do
        Loop

        ' Test on two cells being empty and both totals equal to fixed constants. When it holds,
        ' only fonts and colours are refreshed and the comparison with the stored amounts is
        ' skipped.
        If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(227876)).Value)), "", ManifestKeyHolder.GetInt(227880) <> 0) = ManifestKeyHolder.GetInt(227884) And App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(node.Cells(ManifestKeyHolder.GetInt(227888)).Value)), "", ManifestKeyHolder.GetInt(227892) <> 0) = ManifestKeyHolder.GetInt(227896) And originalTotal = ManifestKeyHolder.GetConstant(227900) And currentTotal = ManifestKeyHolder.GetConstant(227908) Then
            ToggleNodeFontFallback(node)
            ' Repeats the marked-and-flag colour choice used in the redirect branch, here for the
            ' current node.
            Dim nodeCellsObject As Object = NodeAccessor.GetCells(node)
            Dim nodeArgs(ManifestKeyHolder.GetInt(227916) - 1) As Object
            nodeArgs(ManifestKeyHolder.GetInt(227920)) = ManifestKeyHolder.GetInt(227924)
            Dim nodeMarked As Boolean = If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(LateIndexReader.InvokeGet(nodeCellsObject, nodeArgs, Nothing)))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(227928)
            Dim nodeFlagCells As Object = NodeAccessor.GetCells(node)
            Dim nodeFlagArgs(ManifestKeyHolder.GetInt(227932) - 1) As Object
            nodeFlagArgs(ManifestKeyHolder.GetInt(227936)) = ManifestKeyHolder.GetInt(227940)
            ' As before, And binds tighter than Or, so having children alone picks the default
            ' colour.
            If nodeMarked And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(LateIndexReader.InvokeGet(nodeFlagCells, nodeFlagArgs, Nothing)))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(227944) Or node.HasChildren Then
                ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(node.Cells(ManifestKeyHolder.GetInt(227948))), NodeStyleColorProvider.CreateDefault())
            Else
                ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(node.Cells(ManifestKeyHolder.GetInt(227952))), StyleColorReader.GetColor(CellStyleGetter.GetStyle(node.Cells(ManifestKeyHolder.GetInt(227956)))))
            End If

            ' The parent goes through the same font refresh and colour choice as the node, using
            ' its own cells.
            ToggleNodeFontFallback(parentNode)
            Dim parentCellsObject As Object = NodeAccessor.GetCells(parentNode)
            Dim parentArgs(ManifestKeyHolder.GetInt(227960) - 1) As Object
            parentArgs(ManifestKeyHolder.GetInt(227964)) = ManifestKeyHolder.GetInt(227968)
            Dim parentMarked As Boolean = If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(LateIndexReader.InvokeGet(parentCellsObject, parentArgs, Nothing)))), ManifestDataHolder.GetString2(129509)), 1, 0) = ManifestKeyHolder.GetInt(227972)
            Dim parentFlagCells As Object = NodeAccessor.GetCells(parentNode)
            Dim parentFlagArgs(ManifestKeyHolder.GetInt(227976) - 1) As Object
            parentFlagArgs(ManifestKeyHolder.GetInt(227980)) = ManifestKeyHolder.GetInt(227984)
            If parentMarked And If(StringMatcher.Contains(TextNormalizer.Normalize(StringConverter2.AsString(SessionState.Clean(LateIndexReader.InvokeGet(parentFlagCells, parentFlagArgs, Nothing)))), ManifestDataHolder.GetString2(158472)), 1, 0) = ManifestKeyHolder.GetInt(227988) Or parentNode.HasChildren Then
                ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(parentNode.Cells(ManifestKeyHolder.GetInt(227992))), NodeStyleColorProvider.CreateDefault())
            Else
                ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(parentNode.Cells(ManifestKeyHolder.GetInt(227996))), StyleColorReader.GetColor(CellStyleGetter.GetStyle(parentNode.Cells(ManifestKeyHolder.GetInt(228000)))))
            End If
            ' Leaves before ToggleNodeFont and the Default or Alert styling, so these rows never
            ' get the match or mismatch colours.
            Exit Sub
        End If

        ' Uses ToggleNodeFont rather than the fallback variant, for both the node and its parent,
        ' before the result styling.
        ToggleNodeFont(node)
        ToggleNodeFont(parentNode)

        ' The empty Catch swallows any formatting or styling failure. If the second AddNode
        ' throws, the node keeps its new style while the parent keeps its old one.
        Try
            ' Compares the formatted text, not the raw doubles. Both sides use the same format
            ' string, so values that format the same count as a match, and both the original and
            ' current pairs must pass.
            If App.StringComparer.CompareString(NumberFormatter.Format(originalTotal, ManifestDataHolder.GetString2(58274)), NumberFormatter.Format(originalCellAmount, ManifestDataHolder.GetString2(58274)), ManifestKeyHolder.GetInt(228004) <> 0) = ManifestKeyHolder.GetInt(228008) And App.StringComparer.CompareString(NumberFormatter.Format(currentTotal, ManifestDataHolder.GetString2(58274)), NumberFormatter.Format(currentCellAmount, ManifestDataHolder.GetString2(58274)), ManifestKeyHolder.GetInt(228012) <> 0) = ManifestKeyHolder.GetInt(228016) Then
                ' Match: node and parent both get DefaultStyle.
                ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(node.Cells(ManifestKeyHolder.GetInt(228020))), DefaultStyle.Create())
                ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(parentNode.Cells(ManifestKeyHolder.GetInt(228024))), DefaultStyle.Create())
            Else
                ' Any mismatch on either side marks node and parent with AlertStyle, so the parent
                ' cannot show which side failed.
                ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(node.Cells(ManifestKeyHolder.GetInt(228028))), AlertStyle.Create())
                ChildNodeAdder.AddNode(CellStyleGetter.GetStyle(parentNode.Cells(ManifestKeyHolder.GetInt(228032))), AlertStyle.Create())
            End If
        Catch ex As Exception
        End Try

    End Sub

End Class
