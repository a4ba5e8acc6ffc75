' Checks the worksheet open in ExcelObj, and optionally the one in Excel_AI, before export, and
' returns a Boolean saying whether export may go on. The category section reads category text from
' the sheet, resolves it with LoadCategories and compares codes against the AssetData table. It
' stops at the first conflicting pair with a message. The required-cell sections each stop at the
' first row with a missing partner cell, then select that cell for the user. The code sections
' instead scan every cell, colour invalid ones through IsFirstCodeValid or IsSecondCodeValid, and
' count them in errorCount, so the user gets one summary at the end.
Partial Public Class Frm_TangibleAsstets
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the checks in a fixed order and the first failing check decides the result. An Exit
    ''' Function without an assigned result, or any exception swallowed by the empty Catch, makes
    ''' the function end with the default Boolean, False.
    ''' </summary>
    Private Function TryExportTangibleAssets() As Boolean
        Dim columnIndex, cellRow As Integer
        ' errorCount starts from a looked-up value and is only ever increased by the code checks
        ' below. The final comparison against another looked-up threshold decides whether the
        ' summary message is shown.
        Dim errorCount As Integer = AppHelpers.EnumLookup.GetInt(41244)
        ' This initial value is overwritten as soon as the first For loop assigns rowIndex, so it
        ' only matters before that loop starts.
        Dim rowIndex As Integer = AppHelpers.EnumLookup.GetInt(41248)
        Try
            Dim parentItem, childItem As ArrayList
            Dim childRow, linkedCode As Integer
            Dim childName, parentName As String
            Dim parentCode As Integer

            'Checking parent and child categories
            For rowIndex = AppHelpers.EnumLookup.GetInt(41252) To AppHelpers.EnumLookup.GetInt(41456) Step AppHelpers.EnumLookup.GetInt(41452)
                ' Rows whose category cell text, after TextConverter.Normalize, is no longer than
                ' a looked-up length are skipped. Only filled-in rows take part in the pair
                ' comparison.
                If Len(AppHelpers.TextConverter.Normalize(CStr(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(43469) & rowIndex).Text))) > AppHelpers.EnumLookup.GetInt(41256) Then
                    ' LoadCategories turns the cell text into an ArrayList. Its item at a
                    ' looked-up index is taken as the category code.
                    parentItem = LoadCategories(CStr(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(43469) & rowIndex).Text))
                    ' Val reads the leading number and CInt truncates it to Integer. For example,
                    ' "15" becomes 15, and text with no leading digits becomes 0.
                    parentCode = CInt(Val(parentItem(AppHelpers.EnumLookup.GetInt(41260))))

                    ' Each filled row is paired with every row from a looked-up offset after it up
                    ' to a fixed end row. Every pair reachable this way is compared, not only
                    ' neighbouring rows.
                    For childRow = rowIndex + AppHelpers.EnumLookup.GetInt(41264) To AppHelpers.EnumLookup.GetInt(41448) Step AppHelpers.EnumLookup.GetInt(41444)
                        If Len(AppHelpers.TextConverter.Normalize(CStr(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(43469) & childRow).Text))) > AppHelpers.EnumLookup.GetInt(41268) Then
                            ' The DataTable filter is built by appending the parent code to a
                            ' fixed expression prefix. Each AssetData row matching that parent is
                            ' tested against the child category.
                            For Each parentRow As DataRow In AssetData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49043) & parentCode)
                                ' The child row's category is reparsed on every pass of this loop
                                ' even though its cell does not change, so childItem always
                                ' reflects the current childRow.
                                childItem = LoadCategories(CStr(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(43469) & childRow).Text))
                                ' linkedCode is read from the first matching AssetData row of the
                                ' child's code. If no row matches, indexing the empty Select
                                ' result throws, and the Catch makes the function return False
                                ' without a message.
                                linkedCode = CInt(Val(CStr(AssetData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & Val(childItem(AppHelpers.EnumLookup.GetInt(41276))))(AppHelpers.EnumLookup.GetInt(41280))(AppHelpers.ManifestDataHolder.GetString2(49073)))))
                                ' Display names are built by joining two fields of the category's
                                ' AssetData row with a fixed separator string. Here the first name
                                ' comes from the parent code and the second from the child code.
                                parentName = CStr(AssetData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & parentCode)(AppHelpers.EnumLookup.GetInt(41284))(AppHelpers.ManifestDataHolder.GetString2(45964))) & AppHelpers.ManifestDataHolder.GetString2(4552) & CStr(AssetData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & parentCode)(AppHelpers.EnumLookup.GetInt(41288))(AppHelpers.ManifestDataHolder.GetString2(45859)))
                                childName = CStr(AssetData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & Val(childItem(AppHelpers.EnumLookup.GetInt(41292))))(AppHelpers.EnumLookup.GetInt(41296))(AppHelpers.ManifestDataHolder.GetString2(45964))) & AppHelpers.ManifestDataHolder.GetString2(4552) & CStr(AssetData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & Val(childItem(AppHelpers.EnumLookup.GetInt(41300))))(AppHelpers.EnumLookup.GetInt(41304))(AppHelpers.ManifestDataHolder.GetString2(45859)))
                                ' A conflict is reported when either the child's own code or its
                                ' linked code equals the compared field of a row belonging to the
                                ' parent. Because Or is not short-circuiting, both sides are
                                ' evaluated every time.
                                If Val(childItem(AppHelpers.EnumLookup.GetInt(41308))) = Val(CStr(parentRow(AppHelpers.ManifestDataHolder.GetString2(49090)))) Or linkedCode = Val(CStr(parentRow(AppHelpers.ManifestDataHolder.GetString2(49090)))) Then
                                    ' The message names both categories, and Exit Function then
                                    ' stops all further checks. The result is False.
                                    MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(49099) & childName & AppHelpers.ManifestDataHolder.GetString2(49180) & parentName & AppHelpers.ManifestDataHolder.GetString2(43345))
                                    Exit Function
                                End If
                            Next

                            ' This second pass tests the opposite relation, with the rows matching
                            ' the parent code itself. For that reason the roles of the two names
                            ' are swapped in the lines below.
                            For Each linkRow As DataRow In AssetData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & parentCode)
                                childItem = LoadCategories(CStr(ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(43469) & childRow).Text))
                                linkedCode = CInt(Val(CStr(AssetData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & Val(childItem(AppHelpers.EnumLookup.GetInt(41344))))(AppHelpers.EnumLookup.GetInt(41348))(AppHelpers.ManifestDataHolder.GetString2(49073)))))
                                ' Here childName is built from the parent code and parentName from
                                ' the child code. This mirrors the names used in the first pass,
                                ' so the message reads in the opposite direction.
                                childName = CStr(AssetData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & parentCode)(AppHelpers.EnumLookup.GetInt(41352))(AppHelpers.ManifestDataHolder.GetString2(45964))) & AppHelpers.ManifestDataHolder.GetString2(4552) & CStr(AssetData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & parentCode)(AppHelpers.EnumLookup.GetInt(41356))(AppHelpers.ManifestDataHolder.GetString2(45859)))
                                parentName = CStr(AssetData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & Val(childItem(AppHelpers.EnumLookup.GetInt(41360))))(AppHelpers.EnumLookup.GetInt(41364))(AppHelpers.ManifestDataHolder.GetString2(45964))) & AppHelpers.ManifestDataHolder.GetString2(4552) & CStr(AssetData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & Val(childItem(AppHelpers.EnumLookup.GetInt(41368))))(AppHelpers.EnumLookup.GetInt(41372))(AppHelpers.ManifestDataHolder.GetString2(45859)))
                                Dim altName As String = CStr(AssetData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & Val(childItem(AppHelpers.EnumLookup.GetInt(41376))))(AppHelpers.EnumLookup.GetInt(41380))(AppHelpers.ManifestDataHolder.GetString2(45964))) & AppHelpers.ManifestDataHolder.GetString2(4552) & CStr(AssetData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & Val(childItem(AppHelpers.EnumLookup.GetInt(41384))))(AppHelpers.EnumLookup.GetInt(41388))(AppHelpers.ManifestDataHolder.GetString2(45859)))
                                ' When the child has a non-zero linked code, the name shown in the
                                ' message is replaced by that linked category's name. A linkedCode
                                ' of 0, which is also what Val gives for an empty field, keeps the
                                ' child's own name.
                                If linkedCode <> 0 Then
                                    ' The linked code is looked up in the same AssetData table. A
                                    ' linked code with no matching row throws and ends the
                                    ' function through the Catch.
                                    parentName = CStr(AssetData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & linkedCode)(AppHelpers.EnumLookup.GetInt(41392))(AppHelpers.ManifestDataHolder.GetString2(45964))) & AppHelpers.ManifestDataHolder.GetString2(4552) & CStr(AssetData.Tables(AppHelpers.ManifestDataHolder.GetString2(45816)).Select(AppHelpers.ManifestDataHolder.GetString2(49062) & linkedCode)(AppHelpers.EnumLookup.GetInt(41396))(AppHelpers.ManifestDataHolder.GetString2(45859)))
                                End If
                                ' The child code is compared with the same field that linkedCode
                                ' was read from. The conflict is found when the parent's row
                                ' points to the child.
                                If Val(childItem(AppHelpers.EnumLookup.GetInt(41400))) = Val(CStr(linkRow(AppHelpers.ManifestDataHolder.GetString2(49073)))) Then
                                    MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(49332) & parentName & AppHelpers.ManifestDataHolder.GetString2(49415) & childName & AppHelpers.ManifestDataHolder.GetString2(43345))
                                    Exit Function
                                End If
                            Next
                        End If
                    Next
                End If
            Next

            ' Scans a fixed row range in which any of four cells in a row being filled makes a
            ' fifth cell in that row required.
            For rowIndex = AppHelpers.EnumLookup.GetInt(41460) To AppHelpers.EnumLookup.GetInt(41720) Step AppHelpers.EnumLookup.GetInt(41716)
                ' Each operand reads a property of the cell at rowIndex through late-bound
                ' CallByName and checks that it is not Nothing. All four reads run on every row
                ' because Or does not short-circuit.
                If CallByName(CallByName(ExcelObj.ActiveSheet.Cells(AppHelpers.EnumLookup.GetInt(41464)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, rowIndex), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get) IsNot Nothing Or
                   CallByName(CallByName(ExcelObj.ActiveSheet.Cells(AppHelpers.EnumLookup.GetInt(41500)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, rowIndex), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get) IsNot Nothing Or
                   CallByName(CallByName(ExcelObj.ActiveSheet.Cells(AppHelpers.EnumLookup.GetInt(41536)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, rowIndex), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get) IsNot Nothing Or
                   CallByName(CallByName(ExcelObj.ActiveSheet.Cells(AppHelpers.EnumLookup.GetInt(41572)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, rowIndex), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get) IsNot Nothing Then
                    If CallByName(CallByName(ExcelObj.ActiveSheet.Cells(AppHelpers.EnumLookup.GetInt(41608)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, rowIndex), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get) Is Nothing Then
                        ' The row shown to the user is rowIndex minus a looked-up offset, not the
                        ' raw sheet row number.
                        MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(49578) & (rowIndex - AppHelpers.EnumLookup.GetInt(41644)) & AppHelpers.ManifestDataHolder.GetString2(49643))
                        ' The offending cell is selected and activated so that the user lands on
                        ' it when the message closes. Then the looked-up value is converted to the
                        ' Boolean result.
                        ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Cells(AppHelpers.EnumLookup.GetInt(41648)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, rowIndex)).Select()
                        ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Cells(AppHelpers.EnumLookup.GetInt(41680)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, rowIndex)).Activate()
                        Return AppHelpers.EnumLookup.GetInt(41712) <> 0
                    End If
                End If
            Next

            ' For each row in this range, a filled key cell requires a filled partner cell. An
            ' empty partner ends validation at that row.
            For rowIndex = AppHelpers.EnumLookup.GetInt(41724) To AppHelpers.EnumLookup.GetInt(41876) Step AppHelpers.EnumLookup.GetInt(41872)
                If CallByName(CallByName(ExcelObj.ActiveSheet.Cells(AppHelpers.EnumLookup.GetInt(41728)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, rowIndex), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get) IsNot Nothing Then
                    ' The partner counts as empty when its text has length 0 after
                    ' TextConverter.Normalize and StringConverter2.AsString. Whitespace is empty
                    ' only if Normalize removes it.
                    If Len(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(ExcelObj.ActiveSheet.Cells(AppHelpers.EnumLookup.GetInt(41764)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, rowIndex), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) = 0 Then
                        MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(49648) & (rowIndex - AppHelpers.EnumLookup.GetInt(41800)) & AppHelpers.ManifestDataHolder.GetString2(49643))
                        ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Cells(AppHelpers.EnumLookup.GetInt(41804)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, rowIndex)).Select()
                        ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Cells(AppHelpers.EnumLookup.GetInt(41836)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, rowIndex)).Activate()
                        Return AppHelpers.EnumLookup.GetInt(41868) <> 0
                    End If
                End If
            Next

            ' This repeats the previous rule for another pair of columns and another row range.
            ' The message text is different, but the way the row number is shifted and the cell
            ' selected is the same.
            For rowIndex = AppHelpers.EnumLookup.GetInt(41880) To AppHelpers.EnumLookup.GetInt(42032) Step AppHelpers.EnumLookup.GetInt(42028)
                If CallByName(CallByName(ExcelObj.ActiveSheet.Cells(AppHelpers.EnumLookup.GetInt(41884)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, rowIndex), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get) IsNot Nothing Then
                    If Len(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(ExcelObj.ActiveSheet.Cells(AppHelpers.EnumLookup.GetInt(41920)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, rowIndex), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) = 0 Then
                        MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(49719) & (rowIndex - AppHelpers.EnumLookup.GetInt(41956)) & AppHelpers.ManifestDataHolder.GetString2(49643))
                        ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Cells(AppHelpers.EnumLookup.GetInt(41960)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, rowIndex)).Select()
                        ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Cells(AppHelpers.EnumLookup.GetInt(41992)), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, rowIndex)).Activate()
                        Return AppHelpers.EnumLookup.GetInt(42024) <> 0
                    End If
                End If
            Next

            'Checking codes in the schedule
            For columnIndex = AppHelpers.EnumLookup.GetInt(42036) To AppHelpers.EnumLookup.GetInt(42724) Step AppHelpers.EnumLookup.GetInt(42720)
                ' Every cell in the column and row grid is visited, and nothing here exits early.
                ' Every invalid code adds to errorCount, so one pass colours all errors instead of
                ' stopping at the first.
                For cellRow = AppHelpers.EnumLookup.GetInt(42040) To AppHelpers.EnumLookup.GetInt(42716) Step AppHelpers.EnumLookup.GetInt(42712)
                    ' Unlike the earlier IsNot Nothing tests, this uses late-bound value equality
                    ' with Nothing. An empty string value is therefore treated like an empty cell
                    ' and skipped.
                    If Not (CallByName(CallByName(ExcelObj.ActiveSheet.Cells(columnIndex), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, cellRow), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get) = Nothing) Then
                        ' _currentYear decides which groups of columns are checked with which
                        ' validator. The same three validation shapes appear in both branches, but
                        ' with different looked-up column numbers and colours.
                        If _currentYear = AppHelpers.EnumLookup.GetInt(42080) Or _currentYear = AppHelpers.EnumLookup.GetInt(42084) Then
                            If columnIndex = AppHelpers.EnumLookup.GetInt(42088) Or columnIndex = AppHelpers.EnumLookup.GetInt(42092) Or columnIndex = AppHelpers.EnumLookup.GetInt(42096) Then
                                ' The cell colour is reset before validation. A cell corrected
                                ' since an earlier run therefore loses its error colour, and only
                                ' invalid cells are recoloured.
                                ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Cells(columnIndex), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, cellRow)).Font.Color = AppHelpers.ManifestDataHolder.GetString2(43797)
                                ' The cell text is normalized the same way as in the required-cell
                                ' checks before IsFirstCodeValid judges it. Each failure both
                                ' recolours the cell and increments errorCount.
                                If Not IsFirstCodeValid(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(ExcelObj.ActiveSheet.Cells(columnIndex), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, cellRow), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) Then
                                    ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Cells(columnIndex), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, cellRow)).Font.Color = AppHelpers.EnumLookup.GetInt(42188)
                                    errorCount = errorCount + AppHelpers.EnumLookup.GetInt(42192)
                                End If
                            ElseIf columnIndex = AppHelpers.EnumLookup.GetInt(42196) Or columnIndex = AppHelpers.EnumLookup.GetInt(42200) Or columnIndex = AppHelpers.EnumLookup.GetInt(42204) Or columnIndex = AppHelpers.EnumLookup.GetInt(42208) Or columnIndex = AppHelpers.EnumLookup.GetInt(42212) Or columnIndex = AppHelpers.EnumLookup.GetInt(42216) Or columnIndex = AppHelpers.EnumLookup.GetInt(42220) Then
                                ' These columns use IsSecondCodeValid instead, so their codes
                                ' follow a different rule from the other columns in the grid.
                                If Not IsSecondCodeValid(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(ExcelObj.ActiveSheet.Cells(columnIndex), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, cellRow), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) Then
                                    ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Cells(columnIndex), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, cellRow)).Font.Color = AppHelpers.EnumLookup.GetInt(42284)
                                    errorCount = errorCount + AppHelpers.EnumLookup.GetInt(42288)
                                End If
                            Else
                                ' Any column not named in the two lists above falls through to
                                ' IsFirstCodeValid, after its colour is reset to an RGB value
                                ' built from three looked-up components.
                                ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Cells(columnIndex), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, cellRow)).Font.Color = RGB(AppHelpers.EnumLookup.GetInt(42320), AppHelpers.EnumLookup.GetInt(42324), AppHelpers.EnumLookup.GetInt(42328))
                                If Not IsFirstCodeValid(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(ExcelObj.ActiveSheet.Cells(columnIndex), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, cellRow), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) Then
                                    ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Cells(columnIndex), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, cellRow)).Font.Color = AppHelpers.EnumLookup.GetInt(42392)
                                    errorCount = errorCount + AppHelpers.EnumLookup.GetInt(42396)
                                End If
                            End If
                        ElseIf columnIndex = AppHelpers.EnumLookup.GetInt(42400) Or columnIndex = AppHelpers.EnumLookup.GetInt(42404) Or columnIndex = AppHelpers.EnumLookup.GetInt(42408) Then
                            ' This is the same shape as the first branch, with the column set and
                            ' colours chosen for the other value of _currentYear.
                            ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Cells(columnIndex), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, cellRow)).Font.Color = AppHelpers.ManifestDataHolder.GetString2(43797)
                            If Not IsFirstCodeValid(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(ExcelObj.ActiveSheet.Cells(columnIndex), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, cellRow), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) Then
                                ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Cells(columnIndex), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, cellRow)).Font.Color = AppHelpers.EnumLookup.GetInt(42500)
                                errorCount = errorCount + AppHelpers.EnumLookup.GetInt(42504)
                            End If
                        ElseIf columnIndex = AppHelpers.EnumLookup.GetInt(42508) Or columnIndex = AppHelpers.EnumLookup.GetInt(42512) Or columnIndex = AppHelpers.EnumLookup.GetInt(42516) Or columnIndex = AppHelpers.EnumLookup.GetInt(42520) Or columnIndex = AppHelpers.EnumLookup.GetInt(42524) Or columnIndex = AppHelpers.EnumLookup.GetInt(42528) Or columnIndex = AppHelpers.EnumLookup.GetInt(42532) Then
                            If Not IsSecondCodeValid(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(ExcelObj.ActiveSheet.Cells(columnIndex), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, cellRow), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) Then
                                ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Cells(columnIndex), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, cellRow)).Font.Color = AppHelpers.EnumLookup.GetInt(42596)
                                errorCount = errorCount + AppHelpers.EnumLookup.GetInt(42600)
                            End If
                        Else
                            ' This is the catch-all for other columns in the non-matching-year
                            ' case. It resets the colour and then applies IsFirstCodeValid.
                            ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Cells(columnIndex), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, cellRow)).Font.Color = RGB(AppHelpers.EnumLookup.GetInt(42632), AppHelpers.EnumLookup.GetInt(42636), AppHelpers.EnumLookup.GetInt(42640))
                            If Not IsFirstCodeValid(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(CStr(CallByName(CallByName(ExcelObj.ActiveSheet.Cells(columnIndex), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, cellRow), AppHelpers.ManifestDataHolder.GetString2(33016), CallType.Get))))) Then
                                ExcelObj.ActiveSheet.Range(CallByName(ExcelObj.ActiveSheet.Cells(columnIndex), AppHelpers.ManifestDataHolder.GetString2(49567), CallType.Get, cellRow)).Font.Color = AppHelpers.EnumLookup.GetInt(42704)
                                errorCount = errorCount + AppHelpers.EnumLookup.GetInt(42708)
                            End If
                        End If
                    End If
                Next
            Next

            'Checking codes in the integrated asset sheet
            If AiCheckBox.Checked Then
                ' The integrated sheet is checked only when AiCheckBox is ticked. Its cells come
                ' from Excel_AI, not ExcelObj, and its errors go into the same errorCount.
                For columnIndex = AppHelpers.EnumLookup.GetInt(42728) To AppHelpers.EnumLookup.GetInt(42800) Step AppHelpers.EnumLookup.GetInt(42796)
                    ' Within each column, rows are read until the first blank key cell. Rows after
                    ' a gap are not checked.
                    For cellRow = AppHelpers.EnumLookup.GetInt(42732) To AppHelpers.EnumLookup.GetInt(42792) Step AppHelpers.EnumLookup.GetInt(42788)
                        ' The key cell uses the same column prefix as the category checks, with
                        ' cellRow appended. Exit For leaves only the row loop, so the next column
                        ' is still checked.
                        If AppHelpers.StringConverter2.AsString(CStr(Excel_AI.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(43469) & cellRow).Value)) = "" Then
                            Exit For
                        End If
                        Dim codeValue As Double
                        If _currentYear = AppHelpers.EnumLookup.GetInt(42740) Or _currentYear = AppHelpers.EnumLookup.GetInt(42744) Then
                            ' Chr(columnIndex) turns the character code into the column letter of
                            ' the address, for example Chr(67) gives "C". Val then reduces the
                            ' cell to a number, so "0012" is checked as "12" and an empty cell as
                            ' "0".
                            codeValue = Val(AppHelpers.StringConverter2.AsString(CStr(Excel_AI.ActiveSheet.Range(Chr(columnIndex) & cellRow).Value)))
                            ' Both year branches use IsFirstCodeValid. They differ only in which
                            ' looked-up values give the error colour, the increment and the reset
                            ' colour.
                            If Not IsFirstCodeValid(codeValue.ToString()) Then
                                Excel_AI.ActiveSheet.Range(Chr(columnIndex) & cellRow).Font.Color = AppHelpers.EnumLookup.GetInt(42748)
                                errorCount = errorCount + AppHelpers.EnumLookup.GetInt(42752)
                            Else
                                ' A valid cell is given the reset colour explicitly, so an error
                                ' colour from a previous run is cleared.
                                Excel_AI.ActiveSheet.Range(Chr(columnIndex) & cellRow).Font.Color = RGB(AppHelpers.EnumLookup.GetInt(42756), AppHelpers.EnumLookup.GetInt(42760), AppHelpers.EnumLookup.GetInt(42764))
                            End If
                        Else
                            codeValue = Val(AppHelpers.StringConverter2.AsString(CStr(Excel_AI.ActiveSheet.Range(Chr(columnIndex) & cellRow).Value)))
                            If Not IsFirstCodeValid(codeValue.ToString()) Then
                                Excel_AI.ActiveSheet.Range(Chr(columnIndex) & cellRow).Font.Color = AppHelpers.EnumLookup.GetInt(42768)
                                errorCount = errorCount + AppHelpers.EnumLookup.GetInt(42772)
                            Else
                                Excel_AI.ActiveSheet.Range(Chr(columnIndex) & cellRow).Font.Color = RGB(AppHelpers.EnumLookup.GetInt(42776), AppHelpers.EnumLookup.GetInt(42780), AppHelpers.EnumLookup.GetInt(42784))
                            End If
                        End If
                    Next
                Next
            End If

            ' After all the code checks, a single message reports that errors were found. The
            ' message box buttons and icon are looked up as integers and cast to the enum types.
            If errorCount > AppHelpers.EnumLookup.GetInt(42804) Then
                MessageBox.Show(AppHelpers.ManifestDataHolder.GetString2(49810), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(42808), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(42812), MessageBoxIcon))
                Return AppHelpers.EnumLookup.GetInt(42816) <> 0
            End If
            ' This is reached only when no check stopped early and errorCount did not exceed the
            ' threshold. The Boolean comes from comparing a looked-up integer with 0.
            Return AppHelpers.EnumLookup.GetInt(42820) <> 0
        Catch ex As Exception
        End Try
    End Function
End Class
