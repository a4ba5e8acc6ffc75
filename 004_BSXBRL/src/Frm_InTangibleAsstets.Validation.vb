Imports App

Partial Public Class Frm_InTangibleAsstets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the checks in a fixed order: category levels on the schedule, then three scans for
    ''' blank required rows, then colouring of invalid cells, then the optional adjustments
    ''' sheet, then the final warning. The first two phases stop at the first problem they find.
    ''' The colouring phases visit every cell and add to errorCount. Reordering them changes
    ''' which problem the user sees first and whether any colouring happens at all.
    ''' </summary>
    Private Function ValidateWorkbook() As Boolean
        ' col and row are declared at method level and not in the For statements, so the schedule
        ' colouring and the adjustments colouring share the same two counters. Each phase's For
        ' statement assigns them afresh at its start, so no value carries over from one phase to
        ' the next.
        Dim col, row As Integer
        ' Counts every invalid cell on the schedule and on the adjustments sheet. It is
        ' compared against a threshold only at the end, so it has no effect while the level
        ' checks or blank-row scans can still return early.
        Dim errorCount As Integer = ManifestKeyHolder.GetInt(29268)
        ' SN is reused as the loop variable below, so this starting value is replaced before
        ' it is read.
        Dim SN As Integer = ManifestKeyHolder.GetInt(29272)

        ' Every phase, from the level checks to the final warning, sits inside this one Try. An
        ' exception thrown by a sheet read, a table lookup, a conversion or an array index leaves
        ' the current phase at once. It skips every later phase and ends at L0 through the Catch,
        ' so a run can stop partway through colouring.
        Try
            ' Walks the key column (43469) row by row. Only rows whose normalized text is
            ' non-empty start a level check.
            For SN = ManifestKeyHolder.GetInt(29276) To ManifestKeyHolder.GetInt(29480) Step ManifestKeyHolder.GetInt(29476)
                ' The condition reads the key-column cell at row SN, cleans and normalizes its
                ' text, and compares the length with a fixed constant. The same cell is read again
                ' on the next lines and not cached, so one group row is fetched from the worksheet
                ' three times. A group row whose text is too short starts no inner scan at all.
                If CountChecker.GetLength(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(SN)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))))) > ManifestKeyHolder.GetInt(29280) Then

                    Dim ValueLevel1 As String = SessionState.Clean(ValueUnwrapper.GetObject(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(SN)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))
                    ' LoadAssetList turns this cell's text into the list FFLA. The item at the
                    ' fixed index becomes Lvl1Col, the key used for every table lookup in this
                    ' group.
                    Dim FFLA As ArrayList = LoadAssetList(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(SN)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))
                    ' The item at a fixed index of FFLA is converted to Double, then to a whole
                    ' number, then to Integer by CInt. CInt raises OverflowException when the
                    ' value is outside the Integer range, and that ends validation through the
                    ' Catch. For example, an item that converts to 12.0 gives Lvl1Col 12, and that
                    ' number becomes the key for both matchRows and detailRows below.
                    Dim Lvl1Col As Integer = CInt(IntegerConverter.ToWhole(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(FFLA, ManifestKeyHolder.GetInt(29284))))))
                    ' Scans rows below SN up to a fixed end row. The scan does not stop at the
                    ' next group row, so rows that begin later groups are also compared
                    ' against this group's Lvl1Col.
                    For M As Integer = SN + ManifestKeyHolder.GetInt(29288) To ManifestKeyHolder.GetInt(29472) Step ManifestKeyHolder.GetInt(29468)
                        ' Row M takes part only when its key cell passes the same length test used
                        ' for group rows at SN. Short or blank rows below the group are passed
                        ' over without any table lookup, so they can never trigger either level
                        ' message.
                        If CountChecker.GetLength(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(M)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))))) > ManifestKeyHolder.GetInt(29292) Then

                            ' Selects every table row whose 49043 column equals Lvl1Col. The
                            ' trailing & "" forces a string filter. When nothing matches, the
                            ' loop below does not run and no message comes from it.
                            Dim matchRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49043), IndexFormatter.ToText(Lvl1Col)) & "")
                            ' Each matched table row is compared with row M in turn. The first one
                            ' that meets the level test stops the whole method, so the remaining
                            ' matched rows and all later rows M are never examined in that run.
                            For rowPos As Integer = ManifestKeyHolder.GetInt(29296) To matchRows.Length - 1 Step ManifestKeyHolder.GetInt(29360)
                                ' Dr is the current matched table row under Lvl1Col. In this loop
                                ' only its 49090 field is read, by the two sides of the level
                                ' test. The labels for the message come from separate lookups
                                ' keyed on 49062.
                                Dim Dr As DataRow = matchRows(rowPos)
                                ' The cell text at row M is parsed the same way as the group
                                ' row, giving LvlAry for this row.
                                Dim LvlAry As ArrayList = LoadAssetList(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(M)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))
                                ' Looks up the table row keyed by the LvlAry item and reads
                                ' its 49073 field. The result of Select is indexed directly,
                                ' so if no row matches, indexing throws, and the Catch ends
                                ' validation with False.
                                Dim Lvl2Col As Integer = CInt(IntegerConverter.ToWhole(NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(LvlAry, ManifestKeyHolder.GetInt(29300)))))) & "")(ManifestKeyHolder.GetInt(29304)), ManifestDataHolder.GetString2(49073)))))))
                                ' Display label for the Lvl1Col row: two of its fields joined
                                ' with the separator string. It is used only inside the
                                ' message text.
                                Dim ValueLevel25 As String = FilterBuilder3.BuildFilter(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), IndexFormatter.ToText(Lvl1Col)) & "")(ManifestKeyHolder.GetInt(29308)), ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(4552), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), IndexFormatter.ToText(Lvl1Col)) & "")(ManifestKeyHolder.GetInt(29312)), ManifestDataHolder.GetString2(45859)))))
                                ' Display label for the row keyed by the LvlAry item, built
                                ' the same way as ValueLevel25.
                                Dim ValueLevel23 As String = FilterBuilder3.BuildFilter(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(LvlAry, ManifestKeyHolder.GetInt(29316)))))) & "")(ManifestKeyHolder.GetInt(29320)), ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(4552), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(LvlAry, ManifestKeyHolder.GetInt(29324)))))) & "")(ManifestKeyHolder.GetInt(29328)), ManifestDataHolder.GetString2(45859)))))
                                ' Reports a wrong-level category when either row M's own entry
                                ' or its looked-up Lvl2Col equals field 49090 of a row under
                                ' Lvl1Col. Or does not short-circuit, so both sides are always
                                ' evaluated, and both lookups above must succeed.
                                If DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(LvlAry, ManifestKeyHolder.GetInt(29332)))) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Dr, ManifestDataHolder.GetString2(49090))))) Or Lvl2Col = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Dr, ManifestDataHolder.GetString2(49090))))) Then
                                    ' The message is built in a fixed order: text,
                                    ' ValueLevel23, text, ValueLevel25, closing text. The
                                    ' parts are then joined without a separator.
                                    Dim messageParts As String() = New String(ManifestKeyHolder.GetInt(29336) - 1) {}
                                    ' The array length and all five indices are ManifestKeyHolder
                                    ' constants. An index that does not fit the length raises
                                    ' IndexOutOfRangeException, and the Catch turns that into a
                                    ' False result. Any change to the message layout must
                                    ' therefore keep the length constant and the index constants
                                    ' in step.
                                    messageParts(ManifestKeyHolder.GetInt(29340)) = ManifestDataHolder.GetString2(49099)
                                    ' ValueLevel23 is the label built from row M's own list item,
                                    ' so the message names row M's category before the group's.
                                    messageParts(ManifestKeyHolder.GetInt(29344)) = ValueLevel23
                                    ' The middle text is ManifestDataHolder entry 49180. The
                                    ' second level check uses a different entry, so the user can
                                    ' tell the two reports apart.
                                    messageParts(ManifestKeyHolder.GetInt(29348)) = ManifestDataHolder.GetString2(49180)
                                    ' ValueLevel25 is the label of the Lvl1Col row, so the group
                                    ' category comes after the middle text and just before the
                                    ' closing text.
                                    messageParts(ManifestKeyHolder.GetInt(29352)) = ValueLevel25
                                    ' The closing text is entry 43345, the same closing that the
                                    ' second level message uses.
                                    messageParts(ManifestKeyHolder.GetInt(29356)) = ManifestDataHolder.GetString2(43345)
                                    ' The message is shown before the GoTo runs. The sheet is left
                                    ' exactly as it was, with no selection moved and no colours
                                    ' changed, and only this one problem is reported in the run.
                                    Dim rslt As DialogResult = MessageDisplayer.Show(ArrayJoiner.JoinValues(messageParts))
                                    ' Jumps out of every loop and the Try to L0, so the method
                                    ' returns False after showing only this first problem.
                                    ' Nothing is coloured and errorCount is not consulted.
                                    GoTo L0
                                End If
                            Next
                            ' Unlike matchRows, this selection filters on column 49062. That
                            ' is the same key column used for the label lookups.
                            Dim detailRows As DataRow() = RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), IndexFormatter.ToText(Lvl1Col)) & "")
                            ' This loop runs for row M only after every row in matchRows has
                            ' passed the first test. It walks detailRows, the table rows whose
                            ' 49062 value matches Lvl1Col, and compares row M with each one's
                            ' 49073 field. When detailRows is empty, nothing happens for this row
                            ' M.
                            For detailPos As Integer = ManifestKeyHolder.GetInt(29364) To detailRows.Length - 1 Step ManifestKeyHolder.GetInt(29464)
                                ' Dr is declared again in this loop's own scope and holds the
                                ' current detailRows entry. Only its 49073 field is read here, and
                                ' not the 49090 field used by the first test.
                                Dim Dr As DataRow = detailRows(detailPos)
                                ' Row M is parsed again here, because this loop has its own
                                ' LvlAry scope.
                                Dim LvlAry As ArrayList = LoadAssetList(StringConverter.ToText(RangeContentReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(ExcelObj), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(M)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))
                                ' Same lookup as Lvl2Col above. A missing table row throws and
                                ' ends validation through the Catch.
                                Dim Lvl2Col As Integer = CInt(IntegerConverter.ToWhole(NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(LvlAry, ManifestKeyHolder.GetInt(29368)))))) & "")(ManifestKeyHolder.GetInt(29372)), ManifestDataHolder.GetString2(49073)))))))
                                ' Built the same way as ValueLevel25 in the first loop: the 45964
                                ' and 45859 fields of the Lvl1Col row, joined by separator 4552.
                                ' Each lookup indexes the Select result directly. If no row has
                                ' 49062 equal to Lvl1Col, the empty array throws on indexing and
                                ' validation ends in the Catch.
                                Dim ValueLevel25 As String = FilterBuilder3.BuildFilter(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), IndexFormatter.ToText(Lvl1Col)) & "")(ManifestKeyHolder.GetInt(29376)), ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(4552), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), IndexFormatter.ToText(Lvl1Col)) & "")(ManifestKeyHolder.GetInt(29380)), ManifestDataHolder.GetString2(45859)))))
                                ' The 45964 part of this label is looked up by the LvlAry item,
                                ' while the 45859 part is looked up by the FFLA item. The two
                                ' halves can therefore come from different table rows. The If
                                ' below can replace the whole value.
                                Dim ValueLevel23 As String = FilterBuilder3.BuildFilter(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(LvlAry, ManifestKeyHolder.GetInt(29384)))))) & "")(ManifestKeyHolder.GetInt(29388)), ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(4552), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(FFLA, ManifestKeyHolder.GetInt(29392)))))) & "")(ManifestKeyHolder.GetInt(29396)), ManifestDataHolder.GetString2(45859)))))
                                ' Both halves of ValueLevel12 are looked up by the LvlAry item,
                                ' its 45964 and 45859 fields joined by separator 4552 like the
                                ' other labels. Each lookup indexes its Select result directly, so
                                ' a missing row throws here as well.
                                Dim ValueLevel12 As String = FilterBuilder3.BuildFilter(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(LvlAry, ManifestKeyHolder.GetInt(29400)))))) & "")(ManifestKeyHolder.GetInt(29404)), ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(4552), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), DoubleFormatter.ToText(DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(LvlAry, ManifestKeyHolder.GetInt(29408)))))) & "")(ManifestKeyHolder.GetInt(29412)), ManifestDataHolder.GetString2(45859)))))
                                '=====Dont Remove Logic======'
                                If Lvl2Col <> 0 Then
                                    ' A non-zero Lvl2Col replaces the label with the one for
                                    ' the Lvl2Col row. When Lvl2Col is zero, the label built
                                    ' from the LvlAry item is kept. The message below depends
                                    ' on which label survives.
                                    ValueLevel23 = FilterBuilder3.BuildFilter(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), IndexFormatter.ToText(Lvl2Col)) & "")(ManifestKeyHolder.GetInt(29416)), ManifestDataHolder.GetString2(45964)))), ManifestDataHolder.GetString2(4552), SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(RowSelector2.Select(TableLookup.GetTable(DataSetAccessor.GetTables(_assetDataSet), ManifestDataHolder.GetString2(45816)), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(49062), IndexFormatter.ToText(Lvl2Col)) & "")(ManifestKeyHolder.GetInt(29420)), ManifestDataHolder.GetString2(45859)))))
                                End If
                                ' Reports when row M's entry equals field 49073 of a row under
                                ' Lvl1Col. Field 49073 is the same field Lvl2Col is read from.
                                If DoubleConverter.ToDouble(ValueUnwrapper.GetObject(IndexedItemReader.GetItem(LvlAry, ManifestKeyHolder.GetInt(29424)))) = NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Dr, ManifestDataHolder.GetString2(49073))))) Then
                                    ' Same five-part message layout as above, but with
                                    ' different fixed texts around the two labels.
                                    Dim messageParts As String() = New String(ManifestKeyHolder.GetInt(29428) - 1) {}
                                    ' As in the first message, the array length and the five
                                    ' indices are constants that must stay consistent with each
                                    ' other. The opening text, entry 49332, marks this as the
                                    ' second kind of level problem.
                                    messageParts(ManifestKeyHolder.GetInt(29432)) = ManifestDataHolder.GetString2(49332)
                                    ' Worked case: when Lvl2Col is 0, the label stays the one
                                    ' built from row M's list item. When Lvl2Col is 7, the label
                                    ' becomes the one for the table row whose 49062 value matches
                                    ' 7. Only then does the message name that row's category.
                                    messageParts(ManifestKeyHolder.GetInt(29436)) = ValueLevel23
                                    ' The middle text here is entry 49415, which the first level
                                    ' message does not use.
                                    messageParts(ManifestKeyHolder.GetInt(29440)) = ManifestDataHolder.GetString2(49415)
                                    ' The group label ValueLevel25 again follows the middle text,
                                    ' so both level messages put the group category last, before
                                    ' the closing text.
                                    messageParts(ManifestKeyHolder.GetInt(29444)) = ValueLevel25
                                    ' The closing text 43345 is shared with the first level
                                    ' message.
                                    messageParts(ManifestKeyHolder.GetInt(29448)) = ManifestDataHolder.GetString2(43345)
                                    ' Showing this message is the last step before the jump.
                                    ' Unlike the blank-name scans, no cell is selected or
                                    ' activated, so the user has to find row M on the sheet.
                                    Dim rslt As DialogResult = MessageDisplayer.Show(ArrayJoiner.JoinValues(messageParts))
                                    ' Same early exit as above: the method returns False at L0
                                    ' before any colouring.
                                    GoTo L0
                                End If
                                If Lvl2Col = ManifestKeyHolder.GetInt(29452) And NumberConverter.Format(SessionState.Clean(ValueUnwrapper.GetObject(RowFieldReader.GetColumnValue(Dr, ManifestDataHolder.GetString2(49073))))) = ManifestKeyHolder.GetConstant(29456) Then
                                End If
                            Next
                        End If
                    Next
                End If
            Next

            ' lateArgs and copyBack are rebuilt before every late-bound cell fetch in the block
            ' scans and the schedule colouring. They carry values only from one call to the
            ' copy-back check right after it.
            Dim lateArgs As Object()
            Dim copyBack As Boolean()
            ' cell holds whichever cell object was fetched most recently. Every fetch overwrites
            ' it, so each read of member 33016 must come after its own fetch of the intended
            ' column and row.
            Dim cell As Object
            ' targetSheet is captured before a cell is fetched. It then serves to build the range
            ' used for selection, activation or font access on that cell.
            Dim targetSheet As OWC11.Worksheet
            ' targetFont and fontValue pass a font object and a colour to FontApplier.ApplyColor.
            ' Depending on the branch, fontValue holds a ManifestDataHolder string, an integer
            ' constant or a ColorFactory4 RGB value.
            Dim targetFont As OWC11.Font
            Dim fontValue As Object

            ' Checks each block row up to a fixed end row. The row counts as used when any of
            ' four fixed columns holds a value, and a used row must also have its name cell
            ' filled.
            For I As Integer = ManifestKeyHolder.GetInt(29484) To ManifestKeyHolder.GetInt(29744) Step ManifestKeyHolder.GetInt(29740)
                'find Blocks Of PPE
                lateArgs = New Object(ManifestKeyHolder.GetInt(29492) - 1) {}
                lateArgs(ManifestKeyHolder.GetInt(29496)) = I
                ' copyBack has one flag for each slot of lateArgs. Its flag is inspected after the
                ' call to decide whether the argument's value must be taken back into I.
                copyBack = New Boolean(ManifestKeyHolder.GetInt(29500) - 1) {}
                ' The flag comes from a constant compared with zero, so whether copy-back is asked
                ' for is fixed and does not change from row to row.
                copyBack(ManifestKeyHolder.GetInt(29504)) = ManifestKeyHolder.GetInt(29508) <> 0
                ' The returned object becomes cell, and member 33016 is read from it below to
                ' decide whether this first trigger cell holds a value.
                cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(29488), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                ' When the flag is set after the call, the argument slot is treated as having been
                ' written by the invoked member, and its value is taken back into I.
                If copyBack(ManifestKeyHolder.GetInt(29512)) Then
                    I = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(29516))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                End If
                ' A cell counts as holding a value when member 33016 returns anything other
                ' than Nothing. An empty string therefore still counts as a value here.
                Dim hasValue As Boolean = MemberInvoker2.InvokeSheetMember(cell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(29520) - 1) {}, Nothing, Nothing, Nothing) IsNot Nothing

                ' Second of the four trigger cells in this row, fetched the same way but with
                ' column constant 29524.
                lateArgs = New Object(ManifestKeyHolder.GetInt(29528) - 1) {}
                lateArgs(ManifestKeyHolder.GetInt(29532)) = I
                copyBack = New Boolean(ManifestKeyHolder.GetInt(29536) - 1) {}
                copyBack(ManifestKeyHolder.GetInt(29540)) = ManifestKeyHolder.GetInt(29544) <> 0
                ' Only the column constant differs from the first trigger fetch. cell is
                ' overwritten, which is harmless because the first cell's value has already been
                ' folded into hasValue.
                cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(29524), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                If copyBack(ManifestKeyHolder.GetInt(29548)) Then
                    ' A row value written back here also applies to the third and fourth trigger
                    ' reads and to the name cell fetched later in this pass.
                    I = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(29552))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                End If
                ' Or does not short-circuit, so all four cells are read even after one has a
                ' value.
                hasValue = hasValue Or MemberInvoker2.InvokeSheetMember(cell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(29556) - 1) {}, Nothing, Nothing, Nothing) IsNot Nothing

                ' Third trigger cell, fetched with column constant 29560 by the same late-bound
                ' pattern.
                lateArgs = New Object(ManifestKeyHolder.GetInt(29564) - 1) {}
                lateArgs(ManifestKeyHolder.GetInt(29568)) = I
                copyBack = New Boolean(ManifestKeyHolder.GetInt(29572) - 1) {}
                copyBack(ManifestKeyHolder.GetInt(29576)) = ManifestKeyHolder.GetInt(29580) <> 0
                cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(29560), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                If copyBack(ManifestKeyHolder.GetInt(29584)) Then
                    I = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(29588))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                End If
                ' hasValue becomes True once any cell read so far is non-Nothing, and it stays
                ' True. For example, trigger cells holding Nothing, 5 and Nothing give False after
                ' the first read and True after the second and third.
                hasValue = hasValue Or MemberInvoker2.InvokeSheetMember(cell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(29592) - 1) {}, Nothing, Nothing, Nothing) IsNot Nothing

                ' Fourth trigger cell, fetched with column constant 29596. Its value is tested
                ' inline by the If below and not stored in hasValue.
                lateArgs = New Object(ManifestKeyHolder.GetInt(29600) - 1) {}
                lateArgs(ManifestKeyHolder.GetInt(29604)) = I
                copyBack = New Boolean(ManifestKeyHolder.GetInt(29608) - 1) {}
                copyBack(ManifestKeyHolder.GetInt(29612)) = ManifestKeyHolder.GetInt(29616) <> 0
                cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(29596), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                If copyBack(ManifestKeyHolder.GetInt(29620)) Then
                    I = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(29624))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                End If
                ' The fourth cell is folded directly into the condition instead of into
                ' hasValue. The row passes if any of the four cells is non-Nothing.
                If hasValue Or MemberInvoker2.InvokeSheetMember(cell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(29628) - 1) {}, Nothing, Nothing, Nothing) IsNot Nothing Then
                    'find Eng Com Leve5 Name
                    lateArgs = New Object(ManifestKeyHolder.GetInt(29636) - 1) {}
                    ' The name cell is fetched with column constant 29632, which is separate from
                    ' the four trigger columns.
                    lateArgs(ManifestKeyHolder.GetInt(29640)) = I
                    copyBack = New Boolean(ManifestKeyHolder.GetInt(29644) - 1) {}
                    copyBack(ManifestKeyHolder.GetInt(29648)) = ManifestKeyHolder.GetInt(29652) <> 0
                    ' The name cell object replaces the last trigger cell in cell, so the Is
                    ' Nothing test below reads the name cell's value.
                    cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(29632), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                    If copyBack(ManifestKeyHolder.GetInt(29656)) Then
                        I = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(29660))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                    End If
                    ' In this scan only a value of Nothing marks the name cell as missing. An
                    ' empty string passes.
                    If MemberInvoker2.InvokeSheetMember(cell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(29664) - 1) {}, Nothing, Nothing, Nothing) Is Nothing Then
                        'find Eng Com Leve5 Value
                        Dim rslt As DialogResult = MessageDisplayer.Show(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(49578), IndexFormatter.ToText(I - ManifestKeyHolder.GetInt(29668)), ManifestDataHolder.GetString2(49643)))
                        ' The sheet is captured before the cell is fetched again. The cell is
                        ' then selected and activated so the user lands on the blank name cell
                        ' after closing the message.
                        targetSheet = SheetAccessor.GetWorksheet(ExcelObj)
                        lateArgs = New Object(ManifestKeyHolder.GetInt(29676) - 1) {}
                        lateArgs(ManifestKeyHolder.GetInt(29680)) = I
                        copyBack = New Boolean(ManifestKeyHolder.GetInt(29684) - 1) {}
                        copyBack(ManifestKeyHolder.GetInt(29688)) = ManifestKeyHolder.GetInt(29692) <> 0
                        ' This fresh fetch is needed because cell still holds the name cell object
                        ' read for the test. Selection uses whichever object this call returns.
                        cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(29672), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                        If copyBack(ManifestKeyHolder.GetInt(29696)) Then
                            I = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(29700))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                        End If
                        ' SelectRange receives a range built on the sheet captured just before the
                        ' fetch, wrapped around the fetched cell object.
                        ComRangeSelector.SelectRange(RangeAccessor.GetRange(targetSheet, ValueUnwrapper.GetObject(cell), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                        ' The sheet is captured again for the activation step, in the same order
                        ' used for selection: sheet first, then cell.
                        targetSheet = SheetAccessor.GetWorksheet(ExcelObj)
                        lateArgs = New Object(ManifestKeyHolder.GetInt(29708) - 1) {}
                        lateArgs(ManifestKeyHolder.GetInt(29712)) = I
                        copyBack = New Boolean(ManifestKeyHolder.GetInt(29716) - 1) {}
                        copyBack(ManifestKeyHolder.GetInt(29720)) = ManifestKeyHolder.GetInt(29724) <> 0
                        ' The cell to activate is fetched with column constant 29704, again at row
                        ' I.
                        cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(29704), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                        If copyBack(ManifestKeyHolder.GetInt(29728)) Then
                            I = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(29732))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                        End If
                        ' Activating the cell is the last step before returning. The remaining
                        ' scans, all colouring and the errorCount warning are skipped.
                        RangeFormatter.ActivateRange(RangeAccessor.GetRange(targetSheet, ValueUnwrapper.GetObject(cell), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                        ' The Boolean comes from constant 29736 compared with zero, so the caller
                        ' gets the same result for every blank name this scan finds.
                        ' ValidateWorkbook ends here without reaching the second scan.
                        Return ManifestKeyHolder.GetInt(29736) <> 0
                    End If
                End If
            Next

            ' Second block scan. A single trigger cell per row decides whether the name cell
            ' is required.
            For I As Integer = ManifestKeyHolder.GetInt(29748) To ManifestKeyHolder.GetInt(29900) Step ManifestKeyHolder.GetInt(29896)
                lateArgs = New Object(ManifestKeyHolder.GetInt(29756) - 1) {}
                lateArgs(ManifestKeyHolder.GetInt(29760)) = I
                copyBack = New Boolean(ManifestKeyHolder.GetInt(29764) - 1) {}
                copyBack(ManifestKeyHolder.GetInt(29768)) = ManifestKeyHolder.GetInt(29772) <> 0
                ' cell now holds the trigger cell. Its 33016 value alone decides whether the name
                ' cell must be filled.
                cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(29752), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                If copyBack(ManifestKeyHolder.GetInt(29776)) Then
                    I = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(29780))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                End If
                ' Only a trigger value of Nothing skips the row. Any other value, including an
                ' empty string or zero, makes the name cell required.
                If MemberInvoker2.InvokeSheetMember(cell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(29784) - 1) {}, Nothing, Nothing, Nothing) IsNot Nothing Then
                    'find Eng Com Leve5 Name
                    lateArgs = New Object(ManifestKeyHolder.GetInt(29792) - 1) {}
                    ' The name cell in this scan is fetched with column constant 29788 at the same
                    ' row I.
                    lateArgs(ManifestKeyHolder.GetInt(29796)) = I
                    copyBack = New Boolean(ManifestKeyHolder.GetInt(29800) - 1) {}
                    copyBack(ManifestKeyHolder.GetInt(29804)) = ManifestKeyHolder.GetInt(29808) <> 0
                    cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(29788), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                    If copyBack(ManifestKeyHolder.GetInt(29812)) Then
                        ' A row written back here also changes the row shown in the message and
                        ' the cell selected if the name turns out blank.
                        I = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(29816))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                    End If
                    'find Eng Com Leve5 Value
                    If CountChecker.GetLength(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(cell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(29820) - 1) {}, Nothing, Nothing, Nothing)))))) = 0 Then
                        ' Reached when the name cell's normalized text has zero length. Unlike
                        ' the first scan, an empty string counts as missing here, not only
                        ' Nothing.
                        Dim rslt As DialogResult = MessageDisplayer.Show(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(49648), IndexFormatter.ToText(I - ManifestKeyHolder.GetInt(29824)), ManifestDataHolder.GetString2(49643)))
                        ' Same select-then-activate sequence as the first scan, so the focus
                        ' ends on the missing cell.
                        targetSheet = SheetAccessor.GetWorksheet(ExcelObj)
                        lateArgs = New Object(ManifestKeyHolder.GetInt(29832) - 1) {}
                        lateArgs(ManifestKeyHolder.GetInt(29836)) = I
                        copyBack = New Boolean(ManifestKeyHolder.GetInt(29840) - 1) {}
                        copyBack(ManifestKeyHolder.GetInt(29844)) = ManifestKeyHolder.GetInt(29848) <> 0
                        ' The cell is fetched again for selection because cell still holds the
                        ' name cell read for the length test.
                        cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(29828), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                        If copyBack(ManifestKeyHolder.GetInt(29852)) Then
                            I = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(29856))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                        End If
                        ' The range for selection is built on the sheet captured before this
                        ' fetch, as in the first scan.
                        ComRangeSelector.SelectRange(RangeAccessor.GetRange(targetSheet, ValueUnwrapper.GetObject(cell), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                        ' The sheet is captured a second time before the cell used for activation
                        ' is fetched.
                        targetSheet = SheetAccessor.GetWorksheet(ExcelObj)
                        lateArgs = New Object(ManifestKeyHolder.GetInt(29864) - 1) {}
                        lateArgs(ManifestKeyHolder.GetInt(29868)) = I
                        copyBack = New Boolean(ManifestKeyHolder.GetInt(29872) - 1) {}
                        copyBack(ManifestKeyHolder.GetInt(29876)) = ManifestKeyHolder.GetInt(29880) <> 0
                        cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(29860), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                        If copyBack(ManifestKeyHolder.GetInt(29884)) Then
                            I = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(29888))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                        End If
                        ' Activation follows selection, so the cell the user lands on is the one
                        ' fetched with column constant 29860.
                        RangeFormatter.ActivateRange(RangeAccessor.GetRange(targetSheet, ValueUnwrapper.GetObject(cell), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                        ' Returns at the first missing name. The third scan and all colouring
                        ' are skipped.
                        Return ManifestKeyHolder.GetInt(29892) <> 0
                    End If
                End If
            Next

            ' Third block scan. It uses the same rules as the second scan, with its own column
            ' constants, end row and message text.
            For I As Integer = ManifestKeyHolder.GetInt(29904) To ManifestKeyHolder.GetInt(30056) Step ManifestKeyHolder.GetInt(30052)
                ' Third block scan. The trigger cell uses column constant 29908, and the scan runs
                ' from constant 29904 to end row 30056.
                lateArgs = New Object(ManifestKeyHolder.GetInt(29912) - 1) {}
                lateArgs(ManifestKeyHolder.GetInt(29916)) = I
                copyBack = New Boolean(ManifestKeyHolder.GetInt(29920) - 1) {}
                copyBack(ManifestKeyHolder.GetInt(29924)) = ManifestKeyHolder.GetInt(29928) <> 0
                ' The trigger cell object replaces whatever cell held from the second scan.
                cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(29908), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                If copyBack(ManifestKeyHolder.GetInt(29932)) Then
                    I = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(29936))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                End If
                ' As in the second scan, only Nothing in the trigger cell skips the row. Any other
                ' value requires a name.
                If MemberInvoker2.InvokeSheetMember(cell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(29940) - 1) {}, Nothing, Nothing, Nothing) IsNot Nothing Then
                    'find Eng Com Leve5 Name
                    lateArgs = New Object(ManifestKeyHolder.GetInt(29948) - 1) {}
                    ' The name cell for this scan is fetched with column constant 29944.
                    lateArgs(ManifestKeyHolder.GetInt(29952)) = I
                    copyBack = New Boolean(ManifestKeyHolder.GetInt(29956) - 1) {}
                    copyBack(ManifestKeyHolder.GetInt(29960)) = ManifestKeyHolder.GetInt(29964) <> 0
                    ' The returned name cell object is what the zero-length test below reads.
                    cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(29944), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                    If copyBack(ManifestKeyHolder.GetInt(29968)) Then
                        I = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(29972))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                    End If
                    'find Eng Com Leve5 Value
                    If CountChecker.GetLength(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(cell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(29976) - 1) {}, Nothing, Nothing, Nothing)))))) = 0 Then
                        Dim rslt As DialogResult = MessageDisplayer.Show(FilterBuilder3.BuildFilter(ManifestDataHolder.GetString2(49719), IndexFormatter.ToText(I - ManifestKeyHolder.GetInt(29980)), ManifestDataHolder.GetString2(49643)))
                        ' The sheet is captured first, then the cell at column 29984 is fetched
                        ' for selection.
                        targetSheet = SheetAccessor.GetWorksheet(ExcelObj)
                        lateArgs = New Object(ManifestKeyHolder.GetInt(29988) - 1) {}
                        lateArgs(ManifestKeyHolder.GetInt(29992)) = I
                        copyBack = New Boolean(ManifestKeyHolder.GetInt(29996) - 1) {}
                        copyBack(ManifestKeyHolder.GetInt(30000)) = ManifestKeyHolder.GetInt(30004) <> 0
                        cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(29984), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                        If copyBack(ManifestKeyHolder.GetInt(30008)) Then
                            I = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(30012))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                        End If
                        ' The selection range is built on the sheet captured before the fetch.
                        ComRangeSelector.SelectRange(RangeAccessor.GetRange(targetSheet, ValueUnwrapper.GetObject(cell), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                        ' The sheet is captured again, then the cell at column 30016 is fetched
                        ' for activation.
                        targetSheet = SheetAccessor.GetWorksheet(ExcelObj)
                        lateArgs = New Object(ManifestKeyHolder.GetInt(30020) - 1) {}
                        lateArgs(ManifestKeyHolder.GetInt(30024)) = I
                        copyBack = New Boolean(ManifestKeyHolder.GetInt(30028) - 1) {}
                        copyBack(ManifestKeyHolder.GetInt(30032)) = ManifestKeyHolder.GetInt(30036) <> 0
                        cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), ManifestKeyHolder.GetInt(30016), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                        If copyBack(ManifestKeyHolder.GetInt(30040)) Then
                            I = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(30044))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                        End If
                        ' Activation is the final step before the return, so the focus ends on the
                        ' cell fetched with column 30016.
                        RangeFormatter.ActivateRange(RangeAccessor.GetRange(targetSheet, ValueUnwrapper.GetObject(cell), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                        ' Returns at the first missing name. Colouring and the final warning
                        ' are skipped.
                        Return ManifestKeyHolder.GetInt(30048) <> 0
                    End If
                End If
            Next

            ' Colours the fixed rectangle column by column. Unlike the scans above, this phase
            ' never returns early, so every non-empty cell is checked and each failure adds to
            ' errorCount.
            For col = ManifestKeyHolder.GetInt(30060) To ManifestKeyHolder.GetInt(30724) Step ManifestKeyHolder.GetInt(30720)
                ' row is the inner counter, so each column is walked from top to bottom before col
                ' advances. A row value written back in this body moves the inner loop as well.
                For row = ManifestKeyHolder.GetInt(30064) To ManifestKeyHolder.GetInt(30716) Step ManifestKeyHolder.GetInt(30712)
                    ' Each schedule cell is fetched with col passed to GetItem and row carried in
                    ' lateArgs, the same late-bound pattern the block scans use.
                    lateArgs = New Object(ManifestKeyHolder.GetInt(30068) - 1) {}
                    lateArgs(ManifestKeyHolder.GetInt(30072)) = row
                    copyBack = New Boolean(ManifestKeyHolder.GetInt(30076) - 1) {}
                    copyBack(ManifestKeyHolder.GetInt(30080)) = ManifestKeyHolder.GetInt(30084) <> 0
                    ' This first fetch serves only the Nothing test below. The branches fetch the
                    ' same cell again before touching its font or testing its text.
                    cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                    If copyBack(ManifestKeyHolder.GetInt(30088)) Then
                        ' A row taken back here is used for every later fetch in this pass,
                        ' including the fetch whose font is coloured.
                        row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(30092))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                    End If
                    ' Cells whose value is Nothing are skipped entirely, so they keep whatever
                    ' font colour they already had.
                    If Not ConditionalEqualityChecker.IsEqual(MemberInvoker2.InvokeSheetMember(cell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(30096) - 1) {}, Nothing, Nothing, Nothing), Nothing, ManifestKeyHolder.GetInt(30100) <> 0) Then

                        ' _pageIndex chooses between two sets of column constants. Both
                        ' branches have the same shape, so a rule change usually has to be
                        ' made in both.
                        If _pageIndex = ManifestKeyHolder.GetInt(30104) Or _pageIndex = ManifestKeyHolder.GetInt(30108) Then
                            ' For these columns the font colour is reset first. That way a
                            ' cell that passes now loses an error colour left from an earlier
                            ' run. The cell's text is then tested with IsFirstAccount.
                            If col = ManifestKeyHolder.GetInt(30112) Or col = ManifestKeyHolder.GetInt(30116) Or col = ManifestKeyHolder.GetInt(30120) Then
                                ' The sheet is captured before the cell is fetched, because the
                                ' font is taken from a range built on targetSheet around that
                                ' cell.
                                targetSheet = SheetAccessor.GetWorksheet(ExcelObj)
                                lateArgs = New Object(ManifestKeyHolder.GetInt(30124) - 1) {}
                                lateArgs(ManifestKeyHolder.GetInt(30128)) = row
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(30132) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(30136)) = ManifestKeyHolder.GetInt(30140) <> 0
                                cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                                If copyBack(ManifestKeyHolder.GetInt(30144)) Then
                                    row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(30148))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                ' The font object comes from the range around the fetched cell.
                                ' ApplyColor on it changes that cell's font colour.
                                targetFont = FontAccessor.GetFont(RangeAccessor.GetRange(targetSheet, ValueUnwrapper.GetObject(cell), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                                ' In this branch the reset colour is ManifestDataHolder entry
                                ' 43797. The catch-all branch resets with an RGB value instead, so
                                ' the two reset colours are set up in different ways.
                                fontValue = ManifestDataHolder.GetString2(43797)
                                FontApplier.ApplyColor(targetFont, fontValue)
                                ' The cell is fetched again after the reset, and the value that
                                ' IsFirstAccount tests comes from this second fetch and not from
                                ' the one used for the font.
                                lateArgs = New Object(ManifestKeyHolder.GetInt(30152) - 1) {}
                                lateArgs(ManifestKeyHolder.GetInt(30156)) = row
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(30160) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(30164)) = ManifestKeyHolder.GetInt(30168) <> 0
                                cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                                If copyBack(ManifestKeyHolder.GetInt(30172)) Then
                                    row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(30176))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                ' A value that fails IsFirstAccount gets the error colour and
                                ' is counted.
                                If Not IsFirstAccount(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(cell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(30180) - 1) {}, Nothing, Nothing, Nothing)))))) Then
                                    ' On failure the cell is fetched a third time to get the range
                                    ' whose font receives the error colour.
                                    targetSheet = SheetAccessor.GetWorksheet(ExcelObj)
                                    lateArgs = New Object(ManifestKeyHolder.GetInt(30184) - 1) {}
                                    lateArgs(ManifestKeyHolder.GetInt(30188)) = row
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(30192) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(30196)) = ManifestKeyHolder.GetInt(30200) <> 0
                                    cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                                    If copyBack(ManifestKeyHolder.GetInt(30204)) Then
                                        row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(30208))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    End If
                                    targetFont = FontAccessor.GetFont(RangeAccessor.GetRange(targetSheet, ValueUnwrapper.GetObject(cell), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                                    ' The error colour here is integer constant 30212. It replaces
                                    ' the reset colour that was just applied to the same cell.
                                    fontValue = ManifestKeyHolder.GetInt(30212)
                                    FontApplier.ApplyColor(targetFont, fontValue)
                                    ' errorCount grows once per failing cell, not once per
                                    ' row. One row can therefore add several errors.
                                    errorCount += ManifestKeyHolder.GetInt(30216)
                                End If
                            ElseIf col = ManifestKeyHolder.GetInt(30220) Or col = ManifestKeyHolder.GetInt(30224) Or col = ManifestKeyHolder.GetInt(30228) Or col = ManifestKeyHolder.GetInt(30232) Then
                                ' These columns are tested with IsOtherAccount instead. The
                                ' colour is not reset first, so a passing cell keeps its
                                ' current colour.
                                lateArgs = New Object(ManifestKeyHolder.GetInt(30236) - 1) {}
                                ' This branch captures no sheet and touches no font before the
                                ' test. The sheet is captured only if the value fails.
                                lateArgs(ManifestKeyHolder.GetInt(30240)) = row
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(30244) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(30248)) = ManifestKeyHolder.GetInt(30252) <> 0
                                ' The fetched cell is used only to read the value that
                                ' IsOtherAccount tests.
                                cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                                If copyBack(ManifestKeyHolder.GetInt(30256)) Then
                                    row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(30260))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                ' A value that fails IsOtherAccount gets the error colour and
                                ' is counted.
                                If Not IsOtherAccount(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(cell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(30264) - 1) {}, Nothing, Nothing, Nothing)))))) Then
                                    ' On failure the sheet is captured, then the cell is fetched
                                    ' again to build the range whose font is coloured.
                                    targetSheet = SheetAccessor.GetWorksheet(ExcelObj)
                                    lateArgs = New Object(ManifestKeyHolder.GetInt(30268) - 1) {}
                                    lateArgs(ManifestKeyHolder.GetInt(30272)) = row
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(30276) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(30280)) = ManifestKeyHolder.GetInt(30284) <> 0
                                    cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                                    If copyBack(ManifestKeyHolder.GetInt(30288)) Then
                                        row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(30292))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    End If
                                    targetFont = FontAccessor.GetFont(RangeAccessor.GetRange(targetSheet, ValueUnwrapper.GetObject(cell), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                                    ' The error colour constant for this IsOtherAccount branch is
                                    ' 30296.
                                    fontValue = ManifestKeyHolder.GetInt(30296)
                                    FontApplier.ApplyColor(targetFont, fontValue)
                                    ' A failure under IsOtherAccount counts toward the final
                                    ' threshold exactly as an IsFirstAccount failure does.
                                    errorCount += ManifestKeyHolder.GetInt(30300)
                                End If
                            Else
                                ' Every other non-empty column in the rectangle is reset to
                                ' the RGB default colour and then tested with IsFirstAccount.
                                targetSheet = SheetAccessor.GetWorksheet(ExcelObj)
                                ' This branch covers every column in the rectangle that is not
                                ' named in the two lists above. Widening the rectangle therefore
                                ' brings the new columns under the IsFirstAccount rule with an RGB
                                ' reset.
                                lateArgs = New Object(ManifestKeyHolder.GetInt(30304) - 1) {}
                                lateArgs(ManifestKeyHolder.GetInt(30308)) = row
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(30312) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(30316)) = ManifestKeyHolder.GetInt(30320) <> 0
                                cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                                If copyBack(ManifestKeyHolder.GetInt(30324)) Then
                                    row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(30328))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                targetFont = FontAccessor.GetFont(RangeAccessor.GetRange(targetSheet, ValueUnwrapper.GetObject(cell), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                                ' The reset colour is built by ColorFactory4.FromRgb from three
                                ' constants, the same way the adjustments sheet colours its
                                ' passing cells.
                                fontValue = ColorFactory4.FromRgb(ManifestKeyHolder.GetInt(30332), ManifestKeyHolder.GetInt(30336), ManifestKeyHolder.GetInt(30340))
                                FontApplier.ApplyColor(targetFont, fontValue)
                                ' The cell is fetched again, and the value to test is read from
                                ' this fetch after the reset.
                                lateArgs = New Object(ManifestKeyHolder.GetInt(30344) - 1) {}
                                lateArgs(ManifestKeyHolder.GetInt(30348)) = row
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(30352) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(30356)) = ManifestKeyHolder.GetInt(30360) <> 0
                                cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                                If copyBack(ManifestKeyHolder.GetInt(30364)) Then
                                    row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(30368))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                ' A value that fails IsFirstAccount gets the error colour and
                                ' is counted.
                                If Not IsFirstAccount(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(cell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(30372) - 1) {}, Nothing, Nothing, Nothing)))))) Then
                                    targetSheet = SheetAccessor.GetWorksheet(ExcelObj)
                                    lateArgs = New Object(ManifestKeyHolder.GetInt(30376) - 1) {}
                                    lateArgs(ManifestKeyHolder.GetInt(30380)) = row
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(30384) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(30388)) = ManifestKeyHolder.GetInt(30392) <> 0
                                    cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                                    If copyBack(ManifestKeyHolder.GetInt(30396)) Then
                                        row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(30400))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    End If
                                    targetFont = FontAccessor.GetFont(RangeAccessor.GetRange(targetSheet, ValueUnwrapper.GetObject(cell), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                                    ' Error colour constant 30404 for the catch-all branch of
                                    ' these pages.
                                    fontValue = ManifestKeyHolder.GetInt(30404)
                                    FontApplier.ApplyColor(targetFont, fontValue)
                                    ' Each failing cell adds constant 30408 to errorCount.
                                    errorCount += ManifestKeyHolder.GetInt(30408)
                                End If
                            End If

                        Else
                            ' Branch for the other page values. It uses its own column
                            ' constants but the same reset, test and count pattern as the
                            ' first branch.
                            If col = ManifestKeyHolder.GetInt(30412) Or col = ManifestKeyHolder.GetInt(30416) Or col = ManifestKeyHolder.GetInt(30420) Then
                                ' Same steps as the three-column IsFirstAccount branch above, with
                                ' column constants 30412, 30416 and 30420.
                                targetSheet = SheetAccessor.GetWorksheet(ExcelObj)
                                lateArgs = New Object(ManifestKeyHolder.GetInt(30424) - 1) {}
                                lateArgs(ManifestKeyHolder.GetInt(30428)) = row
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(30432) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(30436)) = ManifestKeyHolder.GetInt(30440) <> 0
                                cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                                If copyBack(ManifestKeyHolder.GetInt(30444)) Then
                                    row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(30448))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                targetFont = FontAccessor.GetFont(RangeAccessor.GetRange(targetSheet, ValueUnwrapper.GetObject(cell), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                                ' Same string reset colour, entry 43797, as the matching branch
                                ' for the first page set.
                                fontValue = ManifestDataHolder.GetString2(43797)
                                FontApplier.ApplyColor(targetFont, fontValue)
                                ' The value to test is read from this second fetch, after the
                                ' reset.
                                lateArgs = New Object(ManifestKeyHolder.GetInt(30452) - 1) {}
                                lateArgs(ManifestKeyHolder.GetInt(30456)) = row
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(30460) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(30464)) = ManifestKeyHolder.GetInt(30468) <> 0
                                cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                                If copyBack(ManifestKeyHolder.GetInt(30472)) Then
                                    row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(30476))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                ' A value that fails IsFirstAccount gets the error colour and
                                ' is counted.
                                If Not IsFirstAccount(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(cell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(30480) - 1) {}, Nothing, Nothing, Nothing)))))) Then
                                    targetSheet = SheetAccessor.GetWorksheet(ExcelObj)
                                    lateArgs = New Object(ManifestKeyHolder.GetInt(30484) - 1) {}
                                    lateArgs(ManifestKeyHolder.GetInt(30488)) = row
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(30492) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(30496)) = ManifestKeyHolder.GetInt(30500) <> 0
                                    cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                                    If copyBack(ManifestKeyHolder.GetInt(30504)) Then
                                        row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(30508))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    End If
                                    targetFont = FontAccessor.GetFont(RangeAccessor.GetRange(targetSheet, ValueUnwrapper.GetObject(cell), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                                    ' Error colour constant 30512 for this branch.
                                    fontValue = ManifestKeyHolder.GetInt(30512)
                                    FontApplier.ApplyColor(targetFont, fontValue)
                                    errorCount += ManifestKeyHolder.GetInt(30516)
                                End If
                            ElseIf col = ManifestKeyHolder.GetInt(30520) Or col = ManifestKeyHolder.GetInt(30524) Or col = ManifestKeyHolder.GetInt(30528) Or col = ManifestKeyHolder.GetInt(30532) Then
                                ' These columns are tested with IsOtherAccount, again without
                                ' a colour reset beforehand.
                                lateArgs = New Object(ManifestKeyHolder.GetInt(30536) - 1) {}
                                ' IsOtherAccount branch for these pages, with column constants
                                ' 30520 to 30532. As in the first set, no colour is reset before
                                ' the test.
                                lateArgs(ManifestKeyHolder.GetInt(30540)) = row
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(30544) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(30548)) = ManifestKeyHolder.GetInt(30552) <> 0
                                cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                                If copyBack(ManifestKeyHolder.GetInt(30556)) Then
                                    row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(30560))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                ' Only a failing value leads to further fetches and any font
                                ' change. A passing cell is left untouched.
                                If Not IsOtherAccount(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(cell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(30564) - 1) {}, Nothing, Nothing, Nothing)))))) Then
                                    targetSheet = SheetAccessor.GetWorksheet(ExcelObj)
                                    lateArgs = New Object(ManifestKeyHolder.GetInt(30568) - 1) {}
                                    lateArgs(ManifestKeyHolder.GetInt(30572)) = row
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(30576) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(30580)) = ManifestKeyHolder.GetInt(30584) <> 0
                                    cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                                    If copyBack(ManifestKeyHolder.GetInt(30588)) Then
                                        row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(30592))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    End If
                                    targetFont = FontAccessor.GetFont(RangeAccessor.GetRange(targetSheet, ValueUnwrapper.GetObject(cell), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                                    ' Error colour constant 30596 for this IsOtherAccount branch.
                                    fontValue = ManifestKeyHolder.GetInt(30596)
                                    FontApplier.ApplyColor(targetFont, fontValue)
                                    ' This failure adds constant 30600 to the same errorCount.
                                    errorCount += ManifestKeyHolder.GetInt(30600)
                                End If
                            Else
                                ' All remaining non-empty columns are reset to the RGB default
                                ' and then tested with IsFirstAccount.
                                targetSheet = SheetAccessor.GetWorksheet(ExcelObj)
                                ' Catch-all branch for these pages. The cell is reset with an RGB
                                ' value from constants 30632, 30636 and 30640 before it is tested.
                                lateArgs = New Object(ManifestKeyHolder.GetInt(30604) - 1) {}
                                lateArgs(ManifestKeyHolder.GetInt(30608)) = row
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(30612) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(30616)) = ManifestKeyHolder.GetInt(30620) <> 0
                                cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                                If copyBack(ManifestKeyHolder.GetInt(30624)) Then
                                    row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(30628))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                targetFont = FontAccessor.GetFont(RangeAccessor.GetRange(targetSheet, ValueUnwrapper.GetObject(cell), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                                ' The RGB reset takes its own constants, so it can differ from the
                                ' catch-all reset for the first page set.
                                fontValue = ColorFactory4.FromRgb(ManifestKeyHolder.GetInt(30632), ManifestKeyHolder.GetInt(30636), ManifestKeyHolder.GetInt(30640))
                                FontApplier.ApplyColor(targetFont, fontValue)
                                lateArgs = New Object(ManifestKeyHolder.GetInt(30644) - 1) {}
                                lateArgs(ManifestKeyHolder.GetInt(30648)) = row
                                copyBack = New Boolean(ManifestKeyHolder.GetInt(30652) - 1) {}
                                copyBack(ManifestKeyHolder.GetInt(30656)) = ManifestKeyHolder.GetInt(30660) <> 0
                                cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                                If copyBack(ManifestKeyHolder.GetInt(30664)) Then
                                    row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(30668))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                ' A value that fails IsFirstAccount gets the error colour and
                                ' is counted.
                                If Not IsFirstAccount(StringConverter2.AsString(TextConverter.Normalize(SessionState.Clean(ValueUnwrapper.GetObject(MemberInvoker2.InvokeSheetMember(cell, Nothing, ManifestDataHolder.GetString2(33016), New Object(ManifestKeyHolder.GetInt(30672) - 1) {}, Nothing, Nothing, Nothing)))))) Then
                                    targetSheet = SheetAccessor.GetWorksheet(ExcelObj)
                                    lateArgs = New Object(ManifestKeyHolder.GetInt(30676) - 1) {}
                                    lateArgs(ManifestKeyHolder.GetInt(30680)) = row
                                    copyBack = New Boolean(ManifestKeyHolder.GetInt(30684) - 1) {}
                                    copyBack(ManifestKeyHolder.GetInt(30688)) = ManifestKeyHolder.GetInt(30692) <> 0
                                    cell = MemberInvoker2.InvokeSheetMember(ComInvoker.GetItem(WorksheetRangeReader.GetCells(SheetAccessor.GetWorksheet(ExcelObj)), col, ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), Nothing, ManifestDataHolder.GetString2(49567), lateArgs, Nothing, Nothing, copyBack)
                                    If copyBack(ManifestKeyHolder.GetInt(30696)) Then
                                        row = CInt(ValueTypeChanger.ChangeType(ValueUnwrapper.GetObject(lateArgs(ManifestKeyHolder.GetInt(30700))), TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    End If
                                    targetFont = FontAccessor.GetFont(RangeAccessor.GetRange(targetSheet, ValueUnwrapper.GetObject(cell), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                                    ' Error colour constant 30704 for this catch-all branch.
                                    fontValue = ManifestKeyHolder.GetInt(30704)
                                    FontApplier.ApplyColor(targetFont, fontValue)
                                    ' Each failing cell adds constant 30708 to errorCount.
                                    errorCount += ManifestKeyHolder.GetInt(30708)
                                End If
                            End If
                        End If

                    End If
                Next
            Next

            ' The adjustments sheet is checked only when this box is ticked. Otherwise its
            ' cells keep their colours and add nothing to errorCount.
            If CheckBoxStateReader.IsChecked(IncludeAdjustmentsCheck) Then
                ' Walks the adjustments sheet (Excel_AI) column by column over a fixed range.
                For col = ManifestKeyHolder.GetInt(30728) To ManifestKeyHolder.GetInt(30800) Step ManifestKeyHolder.GetInt(30796)
                    ' The key cell for each row is read again for every column. A sheet with many
                    ' columns reads the same key cells once per column.
                    For row = ManifestKeyHolder.GetInt(30732) To ManifestKeyHolder.GetInt(30792) Step ManifestKeyHolder.GetInt(30788)
                        ' A key-column cell equal to the empty string ends the row loop for
                        ' the current column only. Rows below the first blank key cell are
                        ' never checked in any column.
                        If App.StringComparer.CompareString(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ManifestDataHolder.GetString2(43469), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), "", ManifestKeyHolder.GetInt(30736) <> 0) = 0 Then
                            ' Exit For leaves only the row loop. The col loop goes on with the
                            ' next column, which starts again from the first row.
                            Exit For
                        End If

                        ' Both page branches apply the same IsFirstAccount rule. Only the
                        ' colour constants differ.
                        If _pageIndex = ManifestKeyHolder.GetInt(30740) Or _pageIndex = ManifestKeyHolder.GetInt(30744) Then
                            ' The cell address is built from col converted to a column letter
                            ' plus the row number.
                            If Not IsFirstAccount(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))) Then
                                ' The font is taken from a range rebuilt from the same column
                                ' letter and row, not from a stored cell object, and the same
                                ' rebuild is repeated for each colour change.
                                targetFont = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                                ' Error colour constant 30748 for the first page set on the
                                ' adjustments sheet.
                                fontValue = ManifestKeyHolder.GetInt(30748)
                                FontApplier.ApplyColor(targetFont, fontValue)
                                ' Each failing cell on the adjustments sheet adds to the same
                                ' errorCount as the schedule cells.
                                errorCount += ManifestKeyHolder.GetInt(30752)
                            Else
                                ' Passing cells are set to the RGB default, which clears any
                                ' error colour from an earlier run.
                                targetFont = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                                ' Passing cells get an RGB colour from three constants. Here the
                                ' reset happens only after the test passes, so a failing cell
                                ' receives only the error colour.
                                fontValue = ColorFactory4.FromRgb(ManifestKeyHolder.GetInt(30756), ManifestKeyHolder.GetInt(30760), ManifestKeyHolder.GetInt(30764))
                                FontApplier.ApplyColor(targetFont, fontValue)
                            End If
                        Else
                            ' Same IsFirstAccount rule and colouring as the other page branch,
                            ' with its own constants.
                            If Not IsFirstAccount(StringConverter2.AsString(SessionState.Clean(ValueUnwrapper.GetObject(RangeValueReader.GetValue(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))) Then
                                ' Failing cells on this page branch get their font from a range
                                ' rebuilt from column letter and row.
                                targetFont = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                                ' Error colour constant 30768 for the other page set.
                                fontValue = ManifestKeyHolder.GetInt(30768)
                                FontApplier.ApplyColor(targetFont, fontValue)
                                ' Each failure on the adjustments sheet adds constant 30772 to
                                ' errorCount, the same counter as the schedule rectangle.
                                errorCount += ManifestKeyHolder.GetInt(30772)
                            Else
                                ' Passing cells are set to this branch's RGB default.
                                targetFont = FontAccessor.GetFont(RangeAccessor.GetRange(SheetAccessor.GetWorksheet(Excel_AI), FilterBuilder.BuildFilter(ColumnLetterConverter.ToLetter(ColumnIndexConverter.ToColumn(col)), IndexFormatter.ToText(row)), ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))
                                ' The RGB reset for passing cells uses constants 30776, 30780 and
                                ' 30784.
                                fontValue = ColorFactory4.FromRgb(ManifestKeyHolder.GetInt(30776), ManifestKeyHolder.GetInt(30780), ManifestKeyHolder.GetInt(30784))
                                FontApplier.ApplyColor(targetFont, fontValue)
                            End If
                        End If
                    Next
                Next
            End If

            ' The warning appears only when errorCount exceeds the threshold. The colours
            ' applied above stay on both sheets whatever the result.
            If errorCount > ManifestKeyHolder.GetInt(30804) Then
                ' The count compared here includes failures from both the schedule rectangle and,
                ' when the box is ticked, the adjustments sheet; only the total matters. Title and
                ' text are entries 49810 and 49885. Buttons and icon come from constants cast to
                ' MessageBoxButtons and MessageBoxIcon.
                Dim rslt As DialogResult = MessageBoxPresenter.Show(ManifestDataHolder.GetString2(49810), ManifestDataHolder.GetString2(49885), CType(ManifestKeyHolder.GetInt(30808), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(30812), MessageBoxIcon))
                ' The return value is constant 30816 compared with zero, so it does not depend on
                ' which button the user pressed.
                Return ManifestKeyHolder.GetInt(30816) <> 0
            End If

            ' Reached only when no level problem, no missing name and no excess of errors was
            ' found.
            Return ManifestKeyHolder.GetInt(30820) <> 0

        Catch ex As Exception
            ' Any exception is logged and recovered from, then control falls through to L0 and
            ' returns False. Cells coloured before the failure stay coloured.
            ErrorLogger.LogException(ex)
            ' Logging comes before ErrorHandler.Recover. If both calls complete, control leaves
            ' the Catch and continues past End Try into L0.
            ErrorHandler.Recover()
        End Try
' Shared exit for level-check failures and exceptions. It always returns False.
L0:
        ' Reached by falling through after the Catch and by the two GoTo statements in the level
        ' checks. The blank-name scans and the final threshold check leave through their own
        ' Return statements.
        Return False

    End Function

End Class
