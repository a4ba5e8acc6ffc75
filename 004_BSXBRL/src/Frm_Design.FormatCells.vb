' Formats one row of a tree grid using values from the row's own cells and from one table of the
' form's data set. FormatNodeCells first reads numeric codes from the node's cells to pick a row
' colour and to set a marker cell's text and font. It then puts the result of
' ListFactory.CreateStyle into four cells, looks up table rows whose key column matches a node
' cell, and either copies twenty formatted column values into cells or writes keyed values into
' twenty cells, then makes twelve HighlightCell calls. Everything runs inside one Try, so a
' failure at any step is logged and passed to ErrorHandler.Recover, and the cells already changed
' stay changed. A separate handler calls SaveTaxonomyRows whenever the taxonomy grid raises
' NodeExpanding.
Imports App

Partial Public Class Frm_Design
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads and writes only the given node's cells, plus one table of _dataSet. The node's Cells
    ''' collection must have every position the keyed indexes point at, or the first bad access
    ''' throws and control jumps to the Catch. Nothing is returned; the result is the changed
    ''' colour, text, fonts, styles and values of that node's cells.
    ''' </summary>
    Private Sub FormatNodeCells(ByRef e As AdvancedDataGridView.TreeGridNode)
        ' One handler covers the whole body. A failure partway, such as a bad cell index, a value
        ' DoubleConverter cannot convert, or a row index past the end of rows, stops formatting at
        ' that point without undoing the cells changed above it.
        Try
            ' Each code check follows the same pattern: get the node's cells as an untyped object,
            ' build an index argument array, and read the indexed value late-bound through
            ' LateIndexReader. The value is then unwrapped, converted to Double and compared with
            ' a keyed constant.
            Dim nodeCells1 As Object = NodeAccessor.GetCells(e)
            ' New Object(n - 1) {} declares an upper bound of n - 1, so the array holds exactly n
            ' slots; for n = 1 that is one slot at index 0. Both the slot count and the slot
            ' filled come from ManifestKeyHolder.
            Dim indexArgs1 As Object() = New Object(ManifestKeyHolder.GetInt(448020) - 1) {}
            ' The value put in this slot is the index passed to the cells indexer, so it selects
            ' which cell of the node is read.
            indexArgs1(ManifestKeyHolder.GetInt(448024)) = ManifestKeyHolder.GetInt(448028)
            ' This is a Double equality test, so the cell value must convert. A value
            ' DoubleConverter cannot convert throws and lands in the Catch rather than counting as
            ' a mismatch.
            Dim isFirstCode As Boolean = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(nodeCells1, indexArgs1, Nothing))) = ManifestKeyHolder.GetConstant(448032)
            ' The cells are fetched again for every read rather than reusing nodeCells1, so each
            ' read sees the node's cells as they are at that moment.
            Dim nodeCells2 As Object = NodeAccessor.GetCells(e)
            Dim indexArgs2 As Object() = New Object(ManifestKeyHolder.GetInt(448040) - 1) {}
            indexArgs2(ManifestKeyHolder.GetInt(448044)) = ManifestKeyHolder.GetInt(448048)
            ' VB Or does not short-circuit, so the second cell is read and converted even when
            ' isFirstCode is already True. A conversion failure there aborts formatting even for
            ' rows the first code alone would accept. The branch runs when either comparison
            ' holds; for example, first False and second True still gives True.
            If isFirstCode Or DoubleConverter.ToDouble(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(nodeCells2, indexArgs2, Nothing))) = ManifestKeyHolder.GetConstant(448052) Then
                Dim nodeCells3 As Object = NodeAccessor.GetCells(e)
                Dim indexArgs3 As Object() = New Object(ManifestKeyHolder.GetInt(448060) - 1) {}
                indexArgs3(ManifestKeyHolder.GetInt(448064)) = ManifestKeyHolder.GetInt(448068)
                ' A third keyed cell decides between the two appearances: a match gives the
                ' primary palette colour, and any other value gives black.
                If DoubleConverter.ToDouble(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(nodeCells3, indexArgs3, Nothing))) = ManifestKeyHolder.GetConstant(448072) Then
                    ' The colour goes on the node's default cell style, so it reaches every cell
                    ' of the row that has no colour of its own. The marker text and font below
                    ' target single cells.
                    StyleAppearanceSetter.SetColor(DefaultCellStyleReader.GetDefaultCellStyle(e), ColorPalette.GetPrimary())
                    ' Writes one of two fixed strings into a keyed cell, while the Else branch
                    ' writes the other string into its own keyed cell. Which text a row shows
                    ' therefore depends only on the third code check.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448080)), ManifestDataHolder.GetString2(544323))
                    ' The font is built fresh from a family-name string, a size from DecodeFloat
                    ' and a style integer, each taken by key. It is assigned to one cell's own
                    ' style, so it applies to that cell rather than through the row default.
                    StyleFontSetter.SetFont(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448084))), FontFactory2.Create(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(448088), ManifestKeyHolder.GetInt(448092)))
                Else
                    ' Uses the same three steps as the matching branch, with black as the row
                    ' colour and a different marker string. The font uses the same family string
                    ' with its own keyed size and style.
                    StyleAppearanceSetter.SetColor(DefaultCellStyleReader.GetDefaultCellStyle(e), BlackColorProvider.GetColor())
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448096)), ManifestDataHolder.GetString2(544278))
                    StyleFontSetter.SetFont(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448100))), FontFactory2.Create(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(448104), ManifestKeyHolder.GetInt(448108)))
                End If
                ' After the colour choice, a second pair of checks decides whether one more cell
                ' gets text and a font. These checks run for every row that entered the outer
                ' branch.
                Dim nodeCells4 As Object = NodeAccessor.GetCells(e)
                Dim indexArgs4 As Object() = New Object(ManifestKeyHolder.GetInt(448112) - 1) {}
                indexArgs4(ManifestKeyHolder.GetInt(448116)) = ManifestKeyHolder.GetInt(448120)
                ' This read uses its own keyed cell index and constant, independent of the
                ' isFirstCode result above.
                Dim matchesFirst As Boolean = DoubleConverter.ToDouble(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(nodeCells4, indexArgs4, Nothing))) = ManifestKeyHolder.GetConstant(448124)
                Dim nodeCells5 As Object = NodeAccessor.GetCells(e)
                Dim indexArgs5 As Object() = New Object(ManifestKeyHolder.GetInt(448132) - 1) {}
                indexArgs5(ManifestKeyHolder.GetInt(448136)) = ManifestKeyHolder.GetInt(448140)
                ' VB And does not short-circuit either, so both cells are read even when
                ' matchesFirst is False. The extra text and font are applied only when both
                ' comparisons hold. Otherwise nothing is written, and that cell keeps whatever it
                ' held before.
                If matchesFirst And DoubleConverter.ToDouble(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(nodeCells5, indexArgs5, Nothing))) = ManifestKeyHolder.GetConstant(448144) Then
                    ' Writes a third fixed string into a keyed cell, then gives that cell its own
                    ' font built the same way as above.
                    CellWriter.SetValue(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448152)), ManifestDataHolder.GetString2(548055))
                    StyleFontSetter.SetFont(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448156))), FontFactory2.Create(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(448160), ManifestKeyHolder.GetInt(448164)))
                End If
            Else
                ' Rows where neither outer comparison holds get their colour from ColorProvider
                ' instead of the palette or black.
                StyleAppearanceSetter.SetColor(DefaultCellStyleReader.GetDefaultCellStyle(e), ColorProvider.GetColor())
                ' An empty string is written rather than leaving the cell untouched, so text
                ' placed in this cell by an earlier call on the same node does not survive.
                CellWriter.SetValue(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448168)), "")
                StyleFontSetter.SetFont(CellStyleGetter.GetStyle(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448172))), FontFactory2.Create(ManifestDataHolder.GetString2(33193), ManifestKeyHolder.DecodeFloat(448176), ManifestKeyHolder.GetInt(448180)))
            End If
            ' These four cells receive a CreateStyle result on every call, whichever branch ran
            ' above; CreateStyle is called once for each cell.
            CellSetter.SetValue(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448184)), ListFactory.CreateStyle())
            CellSetter.SetValue(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448188)), ListFactory.CreateStyle())
            CellSetter.SetValue(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448192)), ListFactory.CreateStyle())
            CellSetter.SetValue(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448196)), ListFactory.CreateStyle())
            ' The table is chosen by name from the tables of the form's _dataSet field. This is
            ' the only form field the method reads.
            Dim table As DataTable = TableLookup.GetTable(DataSetAccessor.GetTables(_dataSet), ManifestDataHolder.GetString2(548112))
            ' Names the column the filter matches against; the column name and the node value go
            ' into the filter together.
            Dim keyColumn As String = ManifestDataHolder.GetString2(359714)
            Dim nodeCells6 As Object = NodeAccessor.GetCells(e)
            Dim indexArgs6 As Object() = New Object(ManifestKeyHolder.GetInt(448200) - 1) {}
            indexArgs6(ManifestKeyHolder.GetInt(448204)) = ManifestKeyHolder.GetInt(448208)
            ' The filter is built from the key column, the node cell's value turned into a string
            ' by SessionState.ToStr, and a third keyed string. Select returns the matching rows,
            ' and rows.Length is read right away, so a Nothing result would throw into the Catch.
            Dim rows As DataRow() = RowSelector2.Select(table, FilterBuilder3.BuildFilter(keyColumn, SessionState.ToStr(ValueUnwrapper.GetObject(LateIndexReader.InvokeGet(nodeCells6, indexArgs6, Nothing))), ManifestDataHolder.GetString2(12688)))
            ' The fill branch runs only when the match count exceeds a keyed threshold. For
            ' example, with three matches and a threshold of 0 the twenty cells are filled. With a
            ' threshold of 3 or more they get keyed values in the Else branch instead.
            If rows.Length > ManifestKeyHolder.GetInt(448212) Then
                ' Each of the twenty writes has the same shape: get the target object of a keyed
                ' cell, take a member-name string, and put one value in a keyed slot of an
                ' argument array. The member is then invoked late-bound through MemberInvoker, and
                ' all twenty writes use the same member-name key.
                Dim valueTarget1 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448216)))
                ' The member name is looked up again for every write even though its key never
                ' changes; the same key appears in forty places across both branches.
                Dim valueMember1 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs1 As Object() = New Object(ManifestKeyHolder.GetInt(448220) - 1) {}
                ' The value comes from one named column of a row picked by a keyed index. The
                ' field is unwrapped, passed through SessionState.Clean, then formatted by
                ' NumberConverter.Format, and the formatted result is what the cell receives. An
                ' index at or past rows.Length throws IndexOutOfRangeException, which the outer
                ' Catch handles.
                valueArgs1(ManifestKeyHolder.GetInt(448224)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448228)), ManifestDataHolder.GetString2(548135)))))
                ' The final argument is a Boolean made by comparing a keyed integer with zero. It
                ' is computed separately for each of the forty calls rather than shared.
                MemberInvoker.CallMember(valueTarget1, Nothing, valueMember1, valueArgs1, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448232) <> 0)
                ' The second write follows the same pattern, reading a different column through
                ' its own row-index key.
                Dim valueTarget2 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448236)))
                Dim valueMember2 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs2 As Object() = New Object(ManifestKeyHolder.GetInt(448240) - 1) {}
                valueArgs2(ManifestKeyHolder.GetInt(448244)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448248)), ManifestDataHolder.GetString2(548166)))))
                MemberInvoker.CallMember(valueTarget2, Nothing, valueMember2, valueArgs2, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448252) <> 0)
                Dim valueTarget3 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448256)))
                Dim valueMember3 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs3 As Object() = New Object(ManifestKeyHolder.GetInt(448260) - 1) {}
                valueArgs3(ManifestKeyHolder.GetInt(448264)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448268)), ManifestDataHolder.GetString2(548201)))))
                MemberInvoker.CallMember(valueTarget3, Nothing, valueMember3, valueArgs3, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448272) <> 0)
                Dim valueTarget4 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448276)))
                Dim valueMember4 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs4 As Object() = New Object(ManifestKeyHolder.GetInt(448280) - 1) {}
                valueArgs4(ManifestKeyHolder.GetInt(448284)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448288)), ManifestDataHolder.GetString2(548242)))))
                MemberInvoker.CallMember(valueTarget4, Nothing, valueMember4, valueArgs4, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448292) <> 0)
                Dim valueTarget5 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448296)))
                Dim valueMember5 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs5 As Object() = New Object(ManifestKeyHolder.GetInt(448300) - 1) {}
                valueArgs5(ManifestKeyHolder.GetInt(448304)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448308)), ManifestDataHolder.GetString2(548277)))))
                MemberInvoker.CallMember(valueTarget5, Nothing, valueMember5, valueArgs5, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448312) <> 0)
                ' From here the first five column keys repeat in the same order, 548135 through
                ' 548277, paired with new cell, slot and row-index keys. The same column can
                ' therefore be read from a different row and land in a different cell.
                Dim valueTarget6 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448316)))
                Dim valueMember6 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs6 As Object() = New Object(ManifestKeyHolder.GetInt(448320) - 1) {}
                ' This reads the same column as the first write. If its row-index key gives the
                ' same row, two cells carry the same formatted value.
                valueArgs6(ManifestKeyHolder.GetInt(448324)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448328)), ManifestDataHolder.GetString2(548135)))))
                MemberInvoker.CallMember(valueTarget6, Nothing, valueMember6, valueArgs6, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448332) <> 0)
                Dim valueTarget7 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448336)))
                Dim valueMember7 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs7 As Object() = New Object(ManifestKeyHolder.GetInt(448340) - 1) {}
                valueArgs7(ManifestKeyHolder.GetInt(448344)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448348)), ManifestDataHolder.GetString2(548166)))))
                MemberInvoker.CallMember(valueTarget7, Nothing, valueMember7, valueArgs7, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448352) <> 0)
                Dim valueTarget8 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448356)))
                Dim valueMember8 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs8 As Object() = New Object(ManifestKeyHolder.GetInt(448360) - 1) {}
                valueArgs8(ManifestKeyHolder.GetInt(448364)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448368)), ManifestDataHolder.GetString2(548201)))))
                MemberInvoker.CallMember(valueTarget8, Nothing, valueMember8, valueArgs8, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448372) <> 0)
                Dim valueTarget9 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448376)))
                Dim valueMember9 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs9 As Object() = New Object(ManifestKeyHolder.GetInt(448380) - 1) {}
                valueArgs9(ManifestKeyHolder.GetInt(448384)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448388)), ManifestDataHolder.GetString2(548242)))))
                MemberInvoker.CallMember(valueTarget9, Nothing, valueMember9, valueArgs9, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448392) <> 0)
                Dim valueTarget10 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448396)))
                Dim valueMember10 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs10 As Object() = New Object(ManifestKeyHolder.GetInt(448400) - 1) {}
                valueArgs10(ManifestKeyHolder.GetInt(448404)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448408)), ManifestDataHolder.GetString2(548277)))))
                MemberInvoker.CallMember(valueTarget10, Nothing, valueMember10, valueArgs10, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448412) <> 0)
                ' Writes eleven through twenty each read a column key not used earlier in this
                ' branch.
                Dim valueTarget11 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448416)))
                Dim valueMember11 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs11 As Object() = New Object(ManifestKeyHolder.GetInt(448420) - 1) {}
                valueArgs11(ManifestKeyHolder.GetInt(448424)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448428)), ManifestDataHolder.GetString2(548322)))))
                MemberInvoker.CallMember(valueTarget11, Nothing, valueMember11, valueArgs11, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448432) <> 0)
                Dim valueTarget12 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448436)))
                Dim valueMember12 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs12 As Object() = New Object(ManifestKeyHolder.GetInt(448440) - 1) {}
                valueArgs12(ManifestKeyHolder.GetInt(448444)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448448)), ManifestDataHolder.GetString2(548347)))))
                MemberInvoker.CallMember(valueTarget12, Nothing, valueMember12, valueArgs12, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448452) <> 0)
                Dim valueTarget13 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448456)))
                Dim valueMember13 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs13 As Object() = New Object(ManifestKeyHolder.GetInt(448460) - 1) {}
                valueArgs13(ManifestKeyHolder.GetInt(448464)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448468)), ManifestDataHolder.GetString2(548376)))))
                MemberInvoker.CallMember(valueTarget13, Nothing, valueMember13, valueArgs13, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448472) <> 0)
                Dim valueTarget14 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448476)))
                Dim valueMember14 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs14 As Object() = New Object(ManifestKeyHolder.GetInt(448480) - 1) {}
                valueArgs14(ManifestKeyHolder.GetInt(448484)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448488)), ManifestDataHolder.GetString2(548411)))))
                MemberInvoker.CallMember(valueTarget14, Nothing, valueMember14, valueArgs14, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448492) <> 0)
                Dim valueTarget15 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448496)))
                Dim valueMember15 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs15 As Object() = New Object(ManifestKeyHolder.GetInt(448500) - 1) {}
                valueArgs15(ManifestKeyHolder.GetInt(448504)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448508)), ManifestDataHolder.GetString2(548440)))))
                MemberInvoker.CallMember(valueTarget15, Nothing, valueMember15, valueArgs15, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448512) <> 0)
                Dim valueTarget16 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448516)))
                Dim valueMember16 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs16 As Object() = New Object(ManifestKeyHolder.GetInt(448520) - 1) {}
                valueArgs16(ManifestKeyHolder.GetInt(448524)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448528)), ManifestDataHolder.GetString2(548479)))))
                MemberInvoker.CallMember(valueTarget16, Nothing, valueMember16, valueArgs16, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448532) <> 0)
                Dim valueTarget17 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448536)))
                Dim valueMember17 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs17 As Object() = New Object(ManifestKeyHolder.GetInt(448540) - 1) {}
                valueArgs17(ManifestKeyHolder.GetInt(448544)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448548)), ManifestDataHolder.GetString2(548502)))))
                MemberInvoker.CallMember(valueTarget17, Nothing, valueMember17, valueArgs17, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448552) <> 0)
                Dim valueTarget18 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448556)))
                Dim valueMember18 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs18 As Object() = New Object(ManifestKeyHolder.GetInt(448560) - 1) {}
                valueArgs18(ManifestKeyHolder.GetInt(448564)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448568)), ManifestDataHolder.GetString2(548529)))))
                MemberInvoker.CallMember(valueTarget18, Nothing, valueMember18, valueArgs18, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448572) <> 0)
                Dim valueTarget19 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448576)))
                Dim valueMember19 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs19 As Object() = New Object(ManifestKeyHolder.GetInt(448580) - 1) {}
                valueArgs19(ManifestKeyHolder.GetInt(448584)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448588)), ManifestDataHolder.GetString2(548562)))))
                MemberInvoker.CallMember(valueTarget19, Nothing, valueMember19, valueArgs19, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448592) <> 0)
                ' This is the last of the twenty fill writes. The fill and clear branches are
                ' written out separately, so adding a column means adding a block here and a
                ' matching block in the Else branch.
                Dim valueTarget20 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448596)))
                Dim valueMember20 As String = ManifestDataHolder.GetString2(218048)
                Dim valueArgs20 As Object() = New Object(ManifestKeyHolder.GetInt(448600) - 1) {}
                valueArgs20(ManifestKeyHolder.GetInt(448604)) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(rows(ManifestKeyHolder.GetInt(448608)), ManifestDataHolder.GetString2(548589)))))
                MemberInvoker.CallMember(valueTarget20, Nothing, valueMember20, valueArgs20, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448612) <> 0)
            Else
                ' When too few rows match, twenty keyed cells are written through the same
                ' late-bound member used for the formatted values. No row is indexed here, so an
                ' empty match cannot cause an index error in this branch.
                Dim clearTarget1 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448616)))
                Dim clearMember1 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs1 As Object() = New Object(ManifestKeyHolder.GetInt(448620) - 1) {}
                ' The value written is the keyed integer itself, passed without SessionState.Clean
                ' or NumberConverter.Format.
                clearArgs1(ManifestKeyHolder.GetInt(448624)) = ManifestKeyHolder.GetInt(448628)
                ' As in the fill branch, each call passes its own keyed Boolean flag as the last
                ' argument.
                MemberInvoker.CallMember(clearTarget1, Nothing, clearMember1, clearArgs1, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448632) <> 0)
                Dim clearTarget2 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448636)))
                Dim clearMember2 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs2 As Object() = New Object(ManifestKeyHolder.GetInt(448640) - 1) {}
                clearArgs2(ManifestKeyHolder.GetInt(448644)) = ManifestKeyHolder.GetInt(448648)
                MemberInvoker.CallMember(clearTarget2, Nothing, clearMember2, clearArgs2, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448652) <> 0)
                Dim clearTarget3 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448656)))
                Dim clearMember3 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs3 As Object() = New Object(ManifestKeyHolder.GetInt(448660) - 1) {}
                clearArgs3(ManifestKeyHolder.GetInt(448664)) = ManifestKeyHolder.GetInt(448668)
                MemberInvoker.CallMember(clearTarget3, Nothing, clearMember3, clearArgs3, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448672) <> 0)
                Dim clearTarget4 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448676)))
                Dim clearMember4 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs4 As Object() = New Object(ManifestKeyHolder.GetInt(448680) - 1) {}
                clearArgs4(ManifestKeyHolder.GetInt(448684)) = ManifestKeyHolder.GetInt(448688)
                MemberInvoker.CallMember(clearTarget4, Nothing, clearMember4, clearArgs4, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448692) <> 0)
                Dim clearTarget5 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448696)))
                Dim clearMember5 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs5 As Object() = New Object(ManifestKeyHolder.GetInt(448700) - 1) {}
                clearArgs5(ManifestKeyHolder.GetInt(448704)) = ManifestKeyHolder.GetInt(448708)
                MemberInvoker.CallMember(clearTarget5, Nothing, clearMember5, clearArgs5, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448712) <> 0)
                Dim clearTarget6 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448716)))
                Dim clearMember6 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs6 As Object() = New Object(ManifestKeyHolder.GetInt(448720) - 1) {}
                clearArgs6(ManifestKeyHolder.GetInt(448724)) = ManifestKeyHolder.GetInt(448728)
                MemberInvoker.CallMember(clearTarget6, Nothing, clearMember6, clearArgs6, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448732) <> 0)
                Dim clearTarget7 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448736)))
                Dim clearMember7 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs7 As Object() = New Object(ManifestKeyHolder.GetInt(448740) - 1) {}
                clearArgs7(ManifestKeyHolder.GetInt(448744)) = ManifestKeyHolder.GetInt(448748)
                MemberInvoker.CallMember(clearTarget7, Nothing, clearMember7, clearArgs7, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448752) <> 0)
                Dim clearTarget8 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448756)))
                Dim clearMember8 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs8 As Object() = New Object(ManifestKeyHolder.GetInt(448760) - 1) {}
                clearArgs8(ManifestKeyHolder.GetInt(448764)) = ManifestKeyHolder.GetInt(448768)
                MemberInvoker.CallMember(clearTarget8, Nothing, clearMember8, clearArgs8, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448772) <> 0)
                Dim clearTarget9 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448776)))
                Dim clearMember9 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs9 As Object() = New Object(ManifestKeyHolder.GetInt(448780) - 1) {}
                clearArgs9(ManifestKeyHolder.GetInt(448784)) = ManifestKeyHolder.GetInt(448788)
                MemberInvoker.CallMember(clearTarget9, Nothing, clearMember9, clearArgs9, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448792) <> 0)
                Dim clearTarget10 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448796)))
                Dim clearMember10 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs10 As Object() = New Object(ManifestKeyHolder.GetInt(448800) - 1) {}
                clearArgs10(ManifestKeyHolder.GetInt(448804)) = ManifestKeyHolder.GetInt(448808)
                MemberInvoker.CallMember(clearTarget10, Nothing, clearMember10, clearArgs10, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448812) <> 0)
                Dim clearTarget11 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448816)))
                Dim clearMember11 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs11 As Object() = New Object(ManifestKeyHolder.GetInt(448820) - 1) {}
                clearArgs11(ManifestKeyHolder.GetInt(448824)) = ManifestKeyHolder.GetInt(448828)
                MemberInvoker.CallMember(clearTarget11, Nothing, clearMember11, clearArgs11, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448832) <> 0)
                Dim clearTarget12 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448836)))
                Dim clearMember12 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs12 As Object() = New Object(ManifestKeyHolder.GetInt(448840) - 1) {}
                clearArgs12(ManifestKeyHolder.GetInt(448844)) = ManifestKeyHolder.GetInt(448848)
                MemberInvoker.CallMember(clearTarget12, Nothing, clearMember12, clearArgs12, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448852) <> 0)
                Dim clearTarget13 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448856)))
                Dim clearMember13 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs13 As Object() = New Object(ManifestKeyHolder.GetInt(448860) - 1) {}
                clearArgs13(ManifestKeyHolder.GetInt(448864)) = ManifestKeyHolder.GetInt(448868)
                MemberInvoker.CallMember(clearTarget13, Nothing, clearMember13, clearArgs13, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448872) <> 0)
                Dim clearTarget14 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448876)))
                Dim clearMember14 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs14 As Object() = New Object(ManifestKeyHolder.GetInt(448880) - 1) {}
                clearArgs14(ManifestKeyHolder.GetInt(448884)) = ManifestKeyHolder.GetInt(448888)
                MemberInvoker.CallMember(clearTarget14, Nothing, clearMember14, clearArgs14, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448892) <> 0)
                Dim clearTarget15 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448896)))
                Dim clearMember15 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs15 As Object() = New Object(ManifestKeyHolder.GetInt(448900) - 1) {}
                clearArgs15(ManifestKeyHolder.GetInt(448904)) = ManifestKeyHolder.GetInt(448908)
                MemberInvoker.CallMember(clearTarget15, Nothing, clearMember15, clearArgs15, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448912) <> 0)
                Dim clearTarget16 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448916)))
                Dim clearMember16 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs16 As Object() = New Object(ManifestKeyHolder.GetInt(448920) - 1) {}
                clearArgs16(ManifestKeyHolder.GetInt(448924)) = ManifestKeyHolder.GetInt(448928)
                MemberInvoker.CallMember(clearTarget16, Nothing, clearMember16, clearArgs16, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448932) <> 0)
                Dim clearTarget17 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448936)))
                Dim clearMember17 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs17 As Object() = New Object(ManifestKeyHolder.GetInt(448940) - 1) {}
                clearArgs17(ManifestKeyHolder.GetInt(448944)) = ManifestKeyHolder.GetInt(448948)
                MemberInvoker.CallMember(clearTarget17, Nothing, clearMember17, clearArgs17, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448952) <> 0)
                Dim clearTarget18 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448956)))
                Dim clearMember18 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs18 As Object() = New Object(ManifestKeyHolder.GetInt(448960) - 1) {}
                clearArgs18(ManifestKeyHolder.GetInt(448964)) = ManifestKeyHolder.GetInt(448968)
                MemberInvoker.CallMember(clearTarget18, Nothing, clearMember18, clearArgs18, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448972) <> 0)
                Dim clearTarget19 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448976)))
                Dim clearMember19 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs19 As Object() = New Object(ManifestKeyHolder.GetInt(448980) - 1) {}
                clearArgs19(ManifestKeyHolder.GetInt(448984)) = ManifestKeyHolder.GetInt(448988)
                MemberInvoker.CallMember(clearTarget19, Nothing, clearMember19, clearArgs19, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(448992) <> 0)
                ' This is the last write in this branch. Its cell, slot, value and flag keys are
                ' separate from those of the fill branch, so each branch picks its own cells.
                Dim clearTarget20 As Object = CellAccessor.GetTarget(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(448996)))
                Dim clearMember20 As String = ManifestDataHolder.GetString2(218048)
                Dim clearArgs20 As Object() = New Object(ManifestKeyHolder.GetInt(449000) - 1) {}
                clearArgs20(ManifestKeyHolder.GetInt(449004)) = ManifestKeyHolder.GetInt(449008)
                MemberInvoker.CallMember(clearTarget20, Nothing, clearMember20, clearArgs20, Nothing, Nothing, Nothing, ManifestKeyHolder.GetInt(449012) <> 0)
            End If
            ' HighlightCell runs after both branches, so it applies whether the cells were just
            ' filled from the table or given keyed values. It receives the cell object, not the
            ' node.
            HighlightCell(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(449016)))
            HighlightCell(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(449020)))
            HighlightCell(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(449024)))
            HighlightCell(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(449028)))
            HighlightCell(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(449032)))
            HighlightCell(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(449036)))
            HighlightCell(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(449040)))
            HighlightCell(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(449044)))
            ' All twelve highlighted cells are chosen by key, apart from the four styled earlier.
            HighlightCell(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(449048)))
            ' The remaining calls follow the same pattern. A cell index out of range for this node
            ' throws here and skips the highlights after it.
            HighlightCell(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(449052)))
            HighlightCell(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(449056)))
            HighlightCell(CellCollectionAccessor.GetCell(e.Cells, ManifestKeyHolder.GetInt(449060)))
        Catch ex As Exception
            ' The exception is logged before ErrorHandler.Recover runs, and it is not rethrown
            ' here.
            ErrorLogger.LogException(ex)
            ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every NodeExpanding event of tgv_Taxonomy and ignores sender and e. It does not
    ''' check which node is expanding, so each expansion calls SaveTaxonomyRows.
    ''' </summary>
    Private Sub HandleGridEvent(sender As Object, e As EventArgs) Handles tgv_Taxonomy.NodeExpanding
        ' The handler runs while the event is being raised, so SaveTaxonomyRows finishes before
        ' the grid continues with the expansion.
        SaveTaxonomyRows()
    End Sub

End Class
