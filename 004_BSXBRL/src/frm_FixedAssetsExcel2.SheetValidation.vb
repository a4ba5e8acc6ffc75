' Validates the sheet data held in the form's spreadsheet objects through one Boolean function
' that runs its checks in a fixed order and stops at the first blocking problem. A link pass
' compares each entry row of ExcelObj against rows of the ImportData table. Three row passes then
' require companion cells to be filled. The remaining passes colour each checked cell and count
' rejections in LStatus across ExcelObj, AxSpreadsheet1 and, when AiCheckBox is ticked, Excel_AI,
' using the form's LoadFilterList, IsValidNumericList, IsValidCodeList, IsEntryValid and
' IsEntryValidAlt, with ExportMode choosing the test.
Partial Public Class frm_FixedAssetsExcel2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exit paths that assign the result build it by comparing a looked-up integer with zero. Paths
    ''' that leave without assigning, including the link pass's exits and any exception swallowed by
    ''' the outer Catch, return False, the default for a Boolean function result. False can
    ''' therefore mean either a rejected sheet or a check that stopped on an error.
    ''' </summary>
    Private Function ValidateFixedAssetSheet() As Boolean
        ' ColNo and CellRow are the loop counters for the column-by-row passes further down.
        Dim ColNo, CellRow As Integer
        ' LStatus starts from a looked-up value and grows by a looked-up increment for each
        ' rejected cell in the colouring passes. It is compared only once, at the end, so all
        ' those passes run to completion before any verdict.
        Dim LStatus As Integer = AppHelpers.EnumLookup.GetInt(298176)
        ' This initial value is replaced by the first For loop before it is ever read, and the
        ' later row passes reuse the same variable.
        Dim RowNo As Integer = AppHelpers.EnumLookup.GetInt(298180)
        Try
            Dim HeadList, ItemList As ArrayList
            Dim NextRow, LinkedNo As Integer
            Dim ItemHead, MainHead As String
            Dim SerialNo As Integer
            ' First pass: each non-empty cell in the key column of ExcelObj's active sheet is
            ' treated as a parent entry, and a further scan of the same column checks every other
            ' non-empty cell against it, so the work grows with the square of the filled rows.
            For RowNo = AppHelpers.EnumLookup.GetInt(298184) To AppHelpers.EnumLookup.GetInt(298388) Step AppHelpers.EnumLookup.GetInt(298384)
                ' The cell address is the looked-up column prefix joined with the row number. A
                ' row counts only if its normalised display Text is longer than the looked-up
                ' minimum.
                If Len(AppHelpers.TextConverter.Normalize(CStr(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(43469) & RowNo).Text))) > AppHelpers.EnumLookup.GetInt(298188) Then
                    ' LoadFilterList turns the cell text into an ArrayList, and one element of it
                    ' becomes SerialNo, the number the inner loops match in ImportData.
                    HeadList = LoadFilterList(CStr(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(43469) & RowNo).Text))
                    SerialNo = CInt(AppHelpers.DoubleConverter.ToDouble(HeadList(AppHelpers.EnumLookup.GetInt(298192))))
                    ' The inner scan starts at RowNo plus a looked-up offset and walks the same
                    ' key column with its own looked-up end and step.
                    For NextRow = RowNo + AppHelpers.EnumLookup.GetInt(298196) To AppHelpers.EnumLookup.GetInt(298380) Step AppHelpers.EnumLookup.GetInt(298376)
                        If Len(AppHelpers.TextConverter.Normalize(CStr(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(43469) & NextRow).Text))) > AppHelpers.EnumLookup.GetInt(298200) Then
                            ' For each ImportData row selected by the first filter expression with
                            ' SerialNo appended, the item row is read and compared with that row.
                            ' Select returns an array that may be empty, and with no match this
                            ' loop body never runs.
                            For Each MatchRow As DataRow In ImportData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49043) & SerialNo)
                                ItemList = LoadFilterList(CStr(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(43469) & NextRow).Text))
                                ' LinkedNo is the named column of the first selected table row
                                ' whose key is the item's number. If no row has that key, indexing
                                ' the empty Select result throws, and the outer Catch ends the
                                ' whole check with False.
                                LinkedNo = CInt(AppHelpers.NumberConverter.Format(CStr(ImportData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & AppHelpers.DoubleConverter.ToDouble(ItemList(AppHelpers.EnumLookup.GetInt(298208))))(AppHelpers.EnumLookup.GetInt(298212))(AppHelpers.ManifestDataHolder.GetString2(49073)))))
                                ' MainHead and ItemHead are display labels built from two columns
                                ' of the parent and item rows, joined by a looked-up separator.
                                ' They feed only the message text.
                                MainHead = CStr(ImportData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & SerialNo)(AppHelpers.EnumLookup.GetInt(298216))(AppHelpers.ManifestDataHolder.GetString2(45964))) & AppHelpers.ManifestDataHolder.GetString2(4552) & CStr(ImportData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & SerialNo)(AppHelpers.EnumLookup.GetInt(298220))(AppHelpers.ManifestDataHolder.GetString2(45859)))
                                ItemHead = CStr(ImportData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & AppHelpers.DoubleConverter.ToDouble(ItemList(AppHelpers.EnumLookup.GetInt(298224))))(AppHelpers.EnumLookup.GetInt(298228))(AppHelpers.ManifestDataHolder.GetString2(45964))) & AppHelpers.ManifestDataHolder.GetString2(4552) & CStr(ImportData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & AppHelpers.DoubleConverter.ToDouble(ItemList(AppHelpers.EnumLookup.GetInt(298232))))(AppHelpers.EnumLookup.GetInt(298236))(AppHelpers.ManifestDataHolder.GetString2(45859)))
                                ' The item is rejected when either its own number or its LinkedNo
                                ' equals the compared column of the selected row. Or evaluates
                                ' both comparisons even when the first is already true.
                                If AppHelpers.DoubleConverter.ToDouble(ItemList(AppHelpers.EnumLookup.GetInt(298240))) = AppHelpers.NumberConverter.Format(CStr(MatchRow(AppHelpers.ManifestDataHolder.GetString2(49090)))) Or LinkedNo = AppHelpers.NumberConverter.Format(CStr(MatchRow(AppHelpers.ManifestDataHolder.GetString2(49090)))) Then
                                    ' The message names the item and the parent. Exit Function
                                    ' then leaves without assigning the result, so the call
                                    ' returns False and no later pass runs.
                                    MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(49099) & ItemHead & AppHelpers.ManifestDataHolder.GetString2(49180) & MainHead & AppHelpers.ManifestDataHolder.GetString2(43345))
                                    Exit Function
                                End If
                            Next
                            ' Second check on the same pair: every ImportData row selected by the
                            ' second filter for SerialNo is compared with the item's number, using
                            ' the same column that supplies LinkedNo.
                            For Each LinkRow As DataRow In ImportData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & SerialNo)
                                ItemList = LoadFilterList(CStr(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(43469) & NextRow).Text))
                                LinkedNo = CInt(AppHelpers.NumberConverter.Format(CStr(ImportData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & AppHelpers.DoubleConverter.ToDouble(ItemList(AppHelpers.EnumLookup.GetInt(298276))))(AppHelpers.EnumLookup.GetInt(298280))(AppHelpers.ManifestDataHolder.GetString2(49073)))))
                                ' Here ItemHead labels the parent row and MainHead the item row,
                                ' the reverse of the previous loop, because the message below puts
                                ' them in the opposite order.
                                ItemHead = CStr(ImportData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & SerialNo)(AppHelpers.EnumLookup.GetInt(298284))(AppHelpers.ManifestDataHolder.GetString2(45964))) & AppHelpers.ManifestDataHolder.GetString2(4552) & CStr(ImportData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & SerialNo)(AppHelpers.EnumLookup.GetInt(298288))(AppHelpers.ManifestDataHolder.GetString2(45859)))
                                MainHead = CStr(ImportData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & AppHelpers.DoubleConverter.ToDouble(ItemList(AppHelpers.EnumLookup.GetInt(298292))))(AppHelpers.EnumLookup.GetInt(298296))(AppHelpers.ManifestDataHolder.GetString2(45964))) & AppHelpers.ManifestDataHolder.GetString2(4552) & CStr(ImportData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & AppHelpers.DoubleConverter.ToDouble(ItemList(AppHelpers.EnumLookup.GetInt(298300))))(AppHelpers.EnumLookup.GetInt(298304))(AppHelpers.ManifestDataHolder.GetString2(45859)))
                                ' When the item has a nonzero LinkedNo, its label switches to the
                                ' label of the linked row. A LinkedNo of zero keeps the item's own
                                ' label.
                                If LinkedNo <> 0 Then
                                    MainHead = CStr(ImportData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & LinkedNo)(AppHelpers.EnumLookup.GetInt(298324))(AppHelpers.ManifestDataHolder.GetString2(45964))) & AppHelpers.ManifestDataHolder.GetString2(4552) & CStr(ImportData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & LinkedNo)(AppHelpers.EnumLookup.GetInt(298328))(AppHelpers.ManifestDataHolder.GetString2(45859)))
                                End If
                                ' The item is rejected when its number equals the value in the
                                ' parent row's linked-number column.
                                If AppHelpers.DoubleConverter.ToDouble(ItemList(AppHelpers.EnumLookup.GetInt(298332))) = AppHelpers.NumberConverter.Format(CStr(LinkRow(AppHelpers.ManifestDataHolder.GetString2(49073)))) Then
                                    ' Same exit as the first check: message, then return with the
                                    ' default False.
                                    MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(49332) & MainHead & AppHelpers.ManifestDataHolder.GetString2(49415) & ItemHead & AppHelpers.ManifestDataHolder.GetString2(43345))
                                    Exit Function
                                End If
                            Next
                        End If
                    Next
                End If
            Next
            ' Second pass: on each row, if any of four columns holds a value, a fifth column must
            ' hold one too. The first row that breaks this ends the method.
            For RowNo = AppHelpers.EnumLookup.GetInt(298392) To AppHelpers.EnumLookup.GetInt(298652) Step AppHelpers.EnumLookup.GetInt(298648)
                ' Cells are reached late-bound. CallByName reads a member of the column object
                ' with RowNo as its argument, then reads a member of that result, and IsNot
                ' Nothing tests the second read. Or evaluates all four reads on every row.
                If CallByName(CallByName(ExcelObj.ActiveSheet.Columns(AppHelpers.EnumLookup.GetInt(298396)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, RowNo), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get) IsNot Nothing Or CallByName(CallByName(ExcelObj.ActiveSheet.Columns(AppHelpers.EnumLookup.GetInt(298432)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, RowNo), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get) IsNot Nothing Or CallByName(CallByName(ExcelObj.ActiveSheet.Columns(AppHelpers.EnumLookup.GetInt(298468)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, RowNo), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get) IsNot Nothing Or CallByName(CallByName(ExcelObj.ActiveSheet.Columns(AppHelpers.EnumLookup.GetInt(298504)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, RowNo), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get) IsNot Nothing Then
                    ' The required column is read the same way. Only a Nothing result counts as
                    ' missing, so a cell holding an empty string passes this test.
                    If CallByName(CallByName(ExcelObj.ActiveSheet.Columns(AppHelpers.EnumLookup.GetInt(298540)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, RowNo), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get) Is Nothing Then
                        ' The message reports RowNo less a looked-up offset, not the raw sheet
                        ' row.
                        MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(49578) & (RowNo - AppHelpers.EnumLookup.GetInt(298576)) & AppHelpers.ManifestDataHolder.GetString2(49643))
                        ' Select and then Activate move the sheet's focus to the offending cell.
                        ' Both pass the same late-bound cell reference to Range.
                        ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Columns(AppHelpers.EnumLookup.GetInt(298580)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, RowNo)).Select()
                        ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Columns(AppHelpers.EnumLookup.GetInt(298612)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, RowNo)).Activate()
                        ' Comparing the looked-up integer with zero turns it into the Boolean
                        ' result before leaving.
                        ValidateFixedAssetSheet = AppHelpers.EnumLookup.GetInt(298644) <> 0
                        Exit Function
                    End If
                End If
            Next
            ' Third pass: when one column holds a value, a second column's normalised text must be
            ' non-empty. Unlike the previous pass, this tests text length, so blank strings fail
            ' as well.
            For RowNo = AppHelpers.EnumLookup.GetInt(298656) To AppHelpers.EnumLookup.GetInt(298808) Step AppHelpers.EnumLookup.GetInt(298804)
                If CallByName(CallByName(ExcelObj.ActiveSheet.Columns(AppHelpers.EnumLookup.GetInt(298660)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, RowNo), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get) IsNot Nothing Then
                    ' Len returns 0 both for an empty string and for Nothing, so either case
                    ' triggers the rejection.
                    If Len(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(ExcelObj.ActiveSheet.Columns(AppHelpers.EnumLookup.GetInt(298696)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, RowNo), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) = 0 Then
                        MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(49648) & (RowNo - AppHelpers.EnumLookup.GetInt(298732)) & AppHelpers.ManifestDataHolder.GetString2(49643))
                        ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Columns(AppHelpers.EnumLookup.GetInt(298736)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, RowNo)).Select()
                        ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Columns(AppHelpers.EnumLookup.GetInt(298768)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, RowNo)).Activate()
                        ' Same exit shape as the previous pass: message, cell focus, then the
                        ' looked-up Boolean.
                        ValidateFixedAssetSheet = AppHelpers.EnumLookup.GetInt(298800) <> 0
                        Exit Function
                    End If
                End If
            Next
            ' Fourth pass repeats the third with its own column pair, message and result lookup.
            ' Both run only when no earlier pass has stopped the method.
            For RowNo = AppHelpers.EnumLookup.GetInt(298812) To AppHelpers.EnumLookup.GetInt(298964) Step AppHelpers.EnumLookup.GetInt(298960)
                If CallByName(CallByName(ExcelObj.ActiveSheet.Columns(AppHelpers.EnumLookup.GetInt(298816)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, RowNo), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get) IsNot Nothing Then
                    If Len(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(ExcelObj.ActiveSheet.Columns(AppHelpers.EnumLookup.GetInt(298852)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, RowNo), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) = 0 Then
                        MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(49719) & (RowNo - AppHelpers.EnumLookup.GetInt(298888)) & AppHelpers.ManifestDataHolder.GetString2(49643))
                        ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Columns(AppHelpers.EnumLookup.GetInt(298892)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, RowNo)).Select()
                        ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Columns(AppHelpers.EnumLookup.GetInt(298924)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, RowNo)).Activate()
                        ValidateFixedAssetSheet = AppHelpers.EnumLookup.GetInt(298956) <> 0
                        Exit Function
                    End If
                End If
            Next
            ' Colouring pass over a rectangular block of ExcelObj. Each cell that holds something
            ' is checked by a test chosen from ExportMode and its column, and failures are counted
            ' rather than stopping the method.
            For ColNo = AppHelpers.EnumLookup.GetInt(298968) To AppHelpers.EnumLookup.GetInt(299760) Step AppHelpers.EnumLookup.GetInt(299756)
                For CellRow = AppHelpers.EnumLookup.GetInt(298972) To AppHelpers.EnumLookup.GetInt(299752) Step AppHelpers.EnumLookup.GetInt(299748)
                    ' Comparing a late-bound value with Nothing by = treats an empty string as
                    ' equal to Nothing, so empty-string cells are skipped here. This differs from
                    ' the IsNot Nothing tests of the earlier passes.
                    If Not (CallByName(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get) = Nothing) Then
                        ' Two ExportMode values select the numeric-list rules. Any other mode
                        ' falls to the outer ElseIf chain.
                        If ExportMode = AppHelpers.EnumLookup.GetInt(299012) Or ExportMode = AppHelpers.EnumLookup.GetInt(299016) Then
                            ' In those modes, three columns are first set to a looked-up colour
                            ' given as a string and must then pass IsValidNumericList. Setting the
                            ' base colour first removes a failure colour left by an earlier run.
                            If ColNo = AppHelpers.EnumLookup.GetInt(299020) Or ColNo = AppHelpers.EnumLookup.GetInt(299024) Or ColNo = AppHelpers.EnumLookup.GetInt(299028) Then
                                ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow)).Font.Color = AppHelpers.ManifestDataHolder.GetString2(43797)
                                If Not IsValidNumericList(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) Then
                                    ' A failing cell gets the looked-up failure colour and adds
                                    ' the increment to LStatus, and the scan continues with the
                                    ' next cell.
                                    ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow)).Font.Color = AppHelpers.EnumLookup.GetInt(299120)
                                    LStatus += AppHelpers.EnumLookup.GetInt(299124)
                                End If
                            ElseIf ColNo = AppHelpers.EnumLookup.GetInt(299128) Or ColNo = AppHelpers.EnumLookup.GetInt(299132) Then
                                ' Two columns in these modes must pass IsValidCodeList. No base
                                ' colour is set first, so only a failure changes the font.
                                If Not IsValidCodeList(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) Then
                                    ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow)).Font.Color = AppHelpers.EnumLookup.GetInt(299196)
                                    LStatus += AppHelpers.EnumLookup.GetInt(299200)
                                End If
                            ElseIf ColNo = AppHelpers.EnumLookup.GetInt(299204) Then
                                ' One column in these modes uses IsEntryValidAlt, again changing
                                ' the colour only on failure.
                                If Not IsEntryValidAlt(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) Then
                                    ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow)).Font.Color = AppHelpers.EnumLookup.GetInt(299268)
                                    LStatus += AppHelpers.EnumLookup.GetInt(299272)
                                End If
                            Else
                                ' The remaining columns in these modes are reset to an RGB base
                                ' colour and held to IsValidNumericList, making numeric validation
                                ' the default for these modes.
                                ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow)).Font.Color = RGB(AppHelpers.EnumLookup.GetInt(299304), AppHelpers.EnumLookup.GetInt(299308), AppHelpers.EnumLookup.GetInt(299312))
                                If Not IsValidNumericList(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) Then
                                    ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow)).Font.Color = AppHelpers.EnumLookup.GetInt(299376)
                                    LStatus += AppHelpers.EnumLookup.GetInt(299380)
                                End If
                            End If
                        ElseIf ColNo = AppHelpers.EnumLookup.GetInt(299384) Or ColNo = AppHelpers.EnumLookup.GetInt(299388) Or ColNo = AppHelpers.EnumLookup.GetInt(299392) Then
                            ' Outside those modes, the same three columns are reset to the string
                            ' colour and checked with IsEntryValid.
                            ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow)).Font.Color = AppHelpers.ManifestDataHolder.GetString2(43797)
                            If Not IsEntryValid(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) Then
                                ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow)).Font.Color = AppHelpers.EnumLookup.GetInt(299484)
                                LStatus += AppHelpers.EnumLookup.GetInt(299488)
                            End If
                        ElseIf ColNo = AppHelpers.EnumLookup.GetInt(299492) Or ColNo = AppHelpers.EnumLookup.GetInt(299496) Then
                            ' These two columns use IsEntryValidAlt and are recoloured only when
                            ' they fail.
                            If Not IsEntryValidAlt(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) Then
                                ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow)).Font.Color = AppHelpers.EnumLookup.GetInt(299560)
                                LStatus += AppHelpers.EnumLookup.GetInt(299564)
                            End If
                        ElseIf ColNo = AppHelpers.EnumLookup.GetInt(299568) Then
                            ' A single further column also uses IsEntryValidAlt, with the same
                            ' handling in its own branch.
                            If Not IsEntryValidAlt(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) Then
                                ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow)).Font.Color = AppHelpers.EnumLookup.GetInt(299632)
                                LStatus += AppHelpers.EnumLookup.GetInt(299636)
                            End If
                        Else
                            ' All other columns are reset to an RGB base colour and checked with
                            ' IsEntryValid.
                            ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow)).Font.Color = RGB(AppHelpers.EnumLookup.GetInt(299668), AppHelpers.EnumLookup.GetInt(299672), AppHelpers.EnumLookup.GetInt(299676))
                            If Not IsEntryValid(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) Then
                                ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow)).Font.Color = AppHelpers.EnumLookup.GetInt(299740)
                                LStatus += AppHelpers.EnumLookup.GetInt(299744)
                            End If
                        End If
                    End If
                Next
            Next
            ' Fifth pass over AxSpreadsheet1 walks a range of character codes. Chr turns each code
            ' into a column letter (Chr(67) is "C"), which is joined to a looked-up row suffix to
            ' address one cell per column.
            For ColNo = AppHelpers.EnumLookup.GetInt(299764) To AppHelpers.EnumLookup.GetInt(300032) Step AppHelpers.EnumLookup.GetInt(300028)
                ' Each column has its own Try with an empty Catch, so an error skips only that
                ' column and the loop continues. The outer Catch, by contrast, ends the whole
                ' check.
                Try
                    ' The same = Nothing comparison as in the previous pass, so cells holding an
                    ' empty string are skipped.
                    If Not (AxSpreadsheet1.ActiveSheet.Range(Chr(ColNo) & AppHelpers.ManifestDataHolder.GetString2(12221)).Value = Nothing) Then
                        ' The branches mirror the ExcelObj pass, but columns are picked by
                        ' comparing the letter with looked-up strings instead of with numbers.
                        If ExportMode = AppHelpers.EnumLookup.GetInt(299772) Or ExportMode = AppHelpers.EnumLookup.GetInt(299776) Then
                            If Chr(ColNo) = AppHelpers.ManifestDataHolder.GetString2(3179) Or Chr(ColNo) = AppHelpers.ManifestDataHolder.GetString2(44533) Or Chr(ColNo) = AppHelpers.ManifestDataHolder.GetString2(44536) Then
                                AxSpreadsheet1.ActiveSheet.Range(Chr(ColNo) & AppHelpers.ManifestDataHolder.GetString2(12221)).Font.Color = AppHelpers.ManifestDataHolder.GetString2(43797)
                                If Not IsValidNumericList(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(AxSpreadsheet1.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) Then
                                    AxSpreadsheet1.ActiveSheet.Range(Chr(ColNo) & AppHelpers.ManifestDataHolder.GetString2(12221)).Font.Color = AppHelpers.EnumLookup.GetInt(299836)
                                    LStatus += AppHelpers.EnumLookup.GetInt(299840)
                                End If
                            ElseIf Chr(ColNo) = AppHelpers.ManifestDataHolder.GetString2(3176) Or Chr(ColNo) = AppHelpers.ManifestDataHolder.GetString2(44530) Then
                                If Not IsValidCodeList(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(AxSpreadsheet1.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) Then
                                    AxSpreadsheet1.ActiveSheet.Range(Chr(ColNo) & AppHelpers.ManifestDataHolder.GetString2(12221)).Font.Color = AppHelpers.EnumLookup.GetInt(299892)
                                    LStatus += AppHelpers.EnumLookup.GetInt(299896)
                                End If
                            Else
                                ' Other letters in the numeric modes are reset to an RGB colour
                                ' before the numeric-list test.
                                AxSpreadsheet1.ActiveSheet.Range(Chr(ColNo) & AppHelpers.ManifestDataHolder.GetString2(12221)).Font.Color = RGB(AppHelpers.EnumLookup.GetInt(299900), AppHelpers.EnumLookup.GetInt(299904), AppHelpers.EnumLookup.GetInt(299908))
                                If Not IsValidNumericList(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(AxSpreadsheet1.ActiveSheet.Columns(ColNo), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, CellRow), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) Then
                                    AxSpreadsheet1.ActiveSheet.Range(Chr(ColNo) & AppHelpers.ManifestDataHolder.GetString2(12221)).Font.Color = AppHelpers.EnumLookup.GetInt(299944)
                                    LStatus += AppHelpers.EnumLookup.GetInt(299948)
                                End If
                            End If
                        ElseIf Chr(ColNo) = AppHelpers.ManifestDataHolder.GetString2(3179) Or Chr(ColNo) = AppHelpers.ManifestDataHolder.GetString2(44533) Or Chr(ColNo) = AppHelpers.ManifestDataHolder.GetString2(44536) Then
                            AxSpreadsheet1.ActiveSheet.Range(Chr(ColNo) & AppHelpers.ManifestDataHolder.GetString2(12221)).Font.Color = AppHelpers.ManifestDataHolder.GetString2(43797)
                            ' Outside the numeric modes, the cell's Value is read directly through
                            ' its letter address, normalised and passed to IsEntryValid.
                            If Not IsEntryValid(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(AxSpreadsheet1.ActiveSheet.Range(Chr(ColNo) & AppHelpers.ManifestDataHolder.GetString2(12221)).Value)))) Then
                                AxSpreadsheet1.ActiveSheet.Range(Chr(ColNo) & AppHelpers.ManifestDataHolder.GetString2(12221)).Font.Color = AppHelpers.EnumLookup.GetInt(299976)
                                LStatus += AppHelpers.EnumLookup.GetInt(299980)
                            End If
                        ElseIf Chr(ColNo) = AppHelpers.ManifestDataHolder.GetString2(3176) Or Chr(ColNo) = AppHelpers.ManifestDataHolder.GetString2(44530) Then
                            ' These letters use IsEntryValidAlt and keep their colour unless they
                            ' fail.
                            If Not IsEntryValidAlt(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(AxSpreadsheet1.ActiveSheet.Range(Chr(ColNo) & AppHelpers.ManifestDataHolder.GetString2(12221)).Value)))) Then
                                AxSpreadsheet1.ActiveSheet.Range(Chr(ColNo) & AppHelpers.ManifestDataHolder.GetString2(12221)).Font.Color = AppHelpers.EnumLookup.GetInt(300000)
                                LStatus += AppHelpers.EnumLookup.GetInt(300004)
                            End If
                        Else
                            AxSpreadsheet1.ActiveSheet.Range(Chr(ColNo) & AppHelpers.ManifestDataHolder.GetString2(12221)).Font.Color = RGB(AppHelpers.EnumLookup.GetInt(300008), AppHelpers.EnumLookup.GetInt(300012), AppHelpers.EnumLookup.GetInt(300016))
                            ' Any other letter is reset to RGB and checked with IsEntryValid.
                            ' Failures add to the same LStatus as the ExcelObj pass.
                            If Not IsEntryValid(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(AxSpreadsheet1.ActiveSheet.Range(Chr(ColNo) & AppHelpers.ManifestDataHolder.GetString2(12221)).Value)))) Then
                                AxSpreadsheet1.ActiveSheet.Range(Chr(ColNo) & AppHelpers.ManifestDataHolder.GetString2(12221)).Font.Color = AppHelpers.EnumLookup.GetInt(300020)
                                LStatus += AppHelpers.EnumLookup.GetInt(300024)
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next
            ' The Excel_AI pass runs only when AiCheckBox is ticked. With the box unticked, that
            ' sheet is neither checked nor recoloured.
            If AiCheckBox.Checked Then
                ' The outer loop takes character codes as column letters and the inner loop takes
                ' rows. The key column decides how far down each column is read.
                For ColNo = AppHelpers.EnumLookup.GetInt(300036) To AppHelpers.EnumLookup.GetInt(300108) Step AppHelpers.EnumLookup.GetInt(300104)
                    For CellRow = AppHelpers.EnumLookup.GetInt(300040) To AppHelpers.EnumLookup.GetInt(300100) Step AppHelpers.EnumLookup.GetInt(300096)
                        ' A blank key cell, addressed as the looked-up column prefix plus the row,
                        ' marks the end of the data. Exit For leaves only the row loop, so every
                        ' column stops at the same first blank row.
                        If AppHelpers.StringConverter2.AsString(CStr(Excel_AI.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(43469) & CellRow).Value)) = "" Then
                            Exit For
                        End If
                        ' Numeric modes use IsValidNumericList and other modes use IsEntryValid.
                        ' Unlike the earlier passes, the raw value is passed without Normalize.
                        If ExportMode = AppHelpers.EnumLookup.GetInt(300048) Or ExportMode = AppHelpers.EnumLookup.GetInt(300052) Then
                            If Not IsValidNumericList(AppHelpers.StringConverter2.AsString(CStr(Excel_AI.ActiveSheet.Range(Chr(ColNo) & CellRow).Value))) Then
                                ' A failing cell is coloured with the looked-up value and counted
                                ' in LStatus.
                                Excel_AI.ActiveSheet.Range(Chr(ColNo) & CellRow).Font.Color = AppHelpers.EnumLookup.GetInt(300056)
                                LStatus += AppHelpers.EnumLookup.GetInt(300060)
                            Else
                                ' Passing cells are set to an RGB colour, so a cell corrected
                                ' since the last run loses its failure colour.
                                Excel_AI.ActiveSheet.Range(Chr(ColNo) & CellRow).Font.Color = RGB(AppHelpers.EnumLookup.GetInt(300064), AppHelpers.EnumLookup.GetInt(300068), AppHelpers.EnumLookup.GetInt(300072))
                            End If
                        ElseIf Not IsEntryValid(AppHelpers.StringConverter2.AsString(CStr(Excel_AI.ActiveSheet.Range(Chr(ColNo) & CellRow).Value))) Then
                            ' Same failure handling for the entry rule: failure colour plus the
                            ' LStatus increment.
                            Excel_AI.ActiveSheet.Range(Chr(ColNo) & CellRow).Font.Color = AppHelpers.EnumLookup.GetInt(300076)
                            LStatus += AppHelpers.EnumLookup.GetInt(300080)
                        Else
                            ' A passing cell under the entry rule gets its own RGB colour,
                            ' clearing any earlier mark.
                            Excel_AI.ActiveSheet.Range(Chr(ColNo) & CellRow).Font.Color = RGB(AppHelpers.EnumLookup.GetInt(300084), AppHelpers.EnumLookup.GetInt(300088), AppHelpers.EnumLookup.GetInt(300092))
                        End If
                    Next
                Next
            End If
            ' After all colouring passes, LStatus above a looked-up threshold rejects the sheet.
            ' Failures only ever raise LStatus, so more rejected cells move it toward or past the
            ' threshold.
            If LStatus > AppHelpers.EnumLookup.GetInt(300112) Then
                ' The summary message takes its text, caption, buttons and icon from lookups, with
                ' the last two cast to the MessageBox enums.
                MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(49810), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(300116), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(300120), MessageBoxIcon))
                ' Rejection result. The coloured cells stay on the sheets and show which entries
                ' to correct.
                ValidateFixedAssetSheet = AppHelpers.EnumLookup.GetInt(300124) <> 0
                Exit Function
            End If
            ' Reached only when no pass stopped the method and LStatus stayed within the
            ' threshold.
            ValidateFixedAssetSheet = AppHelpers.EnumLookup.GetInt(300128) <> 0
        Catch ex As Exception
        End Try
    End Function

End Class
