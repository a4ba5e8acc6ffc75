' Builds lookup tables that map report codes to lists of looked-up strings, then searches and
' checks cells on the current ReoGrid worksheet of this docking form. Each Build method puts a
' fresh Hashtable in a field and fills it with one separate string list per key.
' ValidateAndFillRows reads SignatoryColumns by _reportCode, so it depends on BuildBalanceTables
' having filled that table. The Find functions search a worksheet range for cells whose address
' text contains a search string, and turn the first match into column-name or row-number text.
' ValidateAndFillRows uses FindCellAddressByText to choose a column, checks three of its cells,
' and paints the failing ones red through the shared _horizontalCellRefs collection.
Imports App
Imports unvell.ReoGrid
Imports unvell.ReoGrid.Graphics

Partial Public Class ReoGridForm
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Adds three keys, each with its own two-item list holding the same two strings. After the
    ''' call, _cashFlowItems is left pointing at the list stored under the last key.
    ''' </summary>
    Private Sub BuildCashFlowTables()
        ' A new Hashtable is created on every call, so running this again starts empty and does
        ' not hit the exception Hashtable.Add raises for a key that already exists.
        _cashFlowTable = New Hashtable()
        _cashFlowItems = New List(Of String)()
        _cashFlowItems.Add(ManifestDataHolder.GetString2(510716))
        _cashFlowItems.Add(ManifestDataHolder.GetString2(521598))
        _cashFlowTable.Add(ManifestDataHolder.GetString2(127754), _cashFlowItems)
        ' A new list is made before each key is filled. If one list were reused, every key would
        ' hold the same object, and adding items for a later key would also change the entries of
        ' earlier keys.
        _cashFlowItems = New List(Of String)()
        _cashFlowItems.Add(ManifestDataHolder.GetString2(510716))
        _cashFlowItems.Add(ManifestDataHolder.GetString2(521598))
        _cashFlowTable.Add(ManifestDataHolder.GetString2(521663), _cashFlowItems)
        _cashFlowItems = New List(Of String)()
        _cashFlowItems.Add(ManifestDataHolder.GetString2(510716))
        _cashFlowItems.Add(ManifestDataHolder.GetString2(521598))
        _cashFlowTable.Add(ManifestDataHolder.GetString2(126245), _cashFlowItems)
    End Sub

    ''' <summary>
    ''' Fills SignatoryColumns with six keys whose lists have 6, 3, 5, 5, 3 and 3 entries.
    ''' ValidateAndFillRows reads index 0, 1 or 2 of these lists, and every list has at least three
    ''' entries, so those reads stay in range.
    ''' </summary>
    Private Sub BuildBalanceTables()
        SignatoryColumns = New Hashtable()
        _balanceItems = New List(Of String)()
        _balanceItems.Add(ManifestDataHolder.GetString2(493152))
        _balanceItems.Add(ManifestDataHolder.GetString2(493197))
        _balanceItems.Add(ManifestDataHolder.GetString2(493244))
        _balanceItems.Add(ManifestDataHolder.GetString2(493287))
        _balanceItems.Add(ManifestDataHolder.GetString2(493334))
        _balanceItems.Add(ManifestDataHolder.GetString2(521754))
        ' This first list holds the same five strings as the fourth list plus one extra sixth
        ' entry.
        SignatoryColumns.Add(ManifestDataHolder.GetString2(126669), _balanceItems)
        _balanceItems = New List(Of String)()
        _balanceItems.Add(ManifestDataHolder.GetString2(493419))
        _balanceItems.Add(ManifestDataHolder.GetString2(493500))
        _balanceItems.Add(ManifestDataHolder.GetString2(493334))
        SignatoryColumns.Add(ManifestDataHolder.GetString2(512832), _balanceItems)
        _balanceItems = New List(Of String)()
        _balanceItems.Add(ManifestDataHolder.GetString2(521811))
        _balanceItems.Add(ManifestDataHolder.GetString2(521900))
        _balanceItems.Add(ManifestDataHolder.GetString2(522042))
        _balanceItems.Add(ManifestDataHolder.GetString2(522172))
        _balanceItems.Add(ManifestDataHolder.GetString2(522279))
        SignatoryColumns.Add(ManifestDataHolder.GetString2(127061), _balanceItems)
        ' This list repeats the first five strings of the first list, but as a separate list
        ' object, so changing one does not affect the other.
        _balanceItems = New List(Of String)()
        _balanceItems.Add(ManifestDataHolder.GetString2(493152))
        _balanceItems.Add(ManifestDataHolder.GetString2(493197))
        _balanceItems.Add(ManifestDataHolder.GetString2(493244))
        _balanceItems.Add(ManifestDataHolder.GetString2(493287))
        _balanceItems.Add(ManifestDataHolder.GetString2(493334))
        SignatoryColumns.Add(ManifestDataHolder.GetString2(127305), _balanceItems)
        _balanceItems = New List(Of String)()
        _balanceItems.Add(ManifestDataHolder.GetString2(522382))
        _balanceItems.Add(ManifestDataHolder.GetString2(522491))
        _balanceItems.Add(ManifestDataHolder.GetString2(493334))
        SignatoryColumns.Add(ManifestDataHolder.GetString2(522614), _balanceItems)
        _balanceItems = New List(Of String)()
        _balanceItems.Add(ManifestDataHolder.GetString2(522812))
        _balanceItems.Add(ManifestDataHolder.GetString2(493334))
        _balanceItems.Add(ManifestDataHolder.GetString2(522879))
        SignatoryColumns.Add(ManifestDataHolder.GetString2(522954), _balanceItems)
    End Sub

    ''' <summary>
    ''' Fills CompanyColumns with 28 keys, each mapped to its own four-entry list. Several keys get
    ''' identical contents, such as the pair at the 127857 and 498653 ids, yet each still receives a
    ''' separate list. All key ids differ, but Hashtable.Add would throw if two of them produced
    ''' equal strings.
    ''' </summary>
    Private Sub BuildSectionTables()
        CompanyColumns = New Hashtable()
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(523055))
        _nameList.Add(ManifestDataHolder.GetString2(510716))
        _nameList.Add(ManifestDataHolder.GetString2(523092))
        _nameList.Add(ManifestDataHolder.GetString2(523143))
        CompanyColumns.Add(ManifestDataHolder.GetString2(521663), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(523236))
        _nameList.Add(ManifestDataHolder.GetString2(523285))
        _nameList.Add(ManifestDataHolder.GetString2(523360))
        _nameList.Add(ManifestDataHolder.GetString2(523407))
        CompanyColumns.Add(ManifestDataHolder.GetString2(523496), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(523561))
        _nameList.Add(ManifestDataHolder.GetString2(523608))
        _nameList.Add(ManifestDataHolder.GetString2(523695))
        _nameList.Add(ManifestDataHolder.GetString2(523740))
        CompanyColumns.Add(ManifestDataHolder.GetString2(523827), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(523904))
        _nameList.Add(ManifestDataHolder.GetString2(523947))
        _nameList.Add(ManifestDataHolder.GetString2(524030))
        _nameList.Add(ManifestDataHolder.GetString2(524071))
        CompanyColumns.Add(ManifestDataHolder.GetString2(524154), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(523055))
        _nameList.Add(ManifestDataHolder.GetString2(510716))
        _nameList.Add(ManifestDataHolder.GetString2(523092))
        _nameList.Add(ManifestDataHolder.GetString2(523143))
        CompanyColumns.Add(ManifestDataHolder.GetString2(524227), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(524296))
        _nameList.Add(ManifestDataHolder.GetString2(524327))
        _nameList.Add(ManifestDataHolder.GetString2(524398))
        _nameList.Add(ManifestDataHolder.GetString2(523143))
        CompanyColumns.Add(ManifestDataHolder.GetString2(524427), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(524561))
        _nameList.Add(ManifestDataHolder.GetString2(524600))
        _nameList.Add(ManifestDataHolder.GetString2(515831))
        _nameList.Add(ManifestDataHolder.GetString2(515868))
        CompanyColumns.Add(ManifestDataHolder.GetString2(29899), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(523055))
        _nameList.Add(ManifestDataHolder.GetString2(510716))
        _nameList.Add(ManifestDataHolder.GetString2(523092))
        _nameList.Add(ManifestDataHolder.GetString2(524705))
        CompanyColumns.Add(ManifestDataHolder.GetString2(126245), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(524756))
        _nameList.Add(ManifestDataHolder.GetString2(524823))
        _nameList.Add(ManifestDataHolder.GetString2(524957))
        _nameList.Add(ManifestDataHolder.GetString2(525000))
        CompanyColumns.Add(ManifestDataHolder.GetString2(128009), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(525043))
        _nameList.Add(ManifestDataHolder.GetString2(525078))
        _nameList.Add(ManifestDataHolder.GetString2(523360))
        _nameList.Add(ManifestDataHolder.GetString2(525173))
        CompanyColumns.Add(ManifestDataHolder.GetString2(128132), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(525220))
        _nameList.Add(ManifestDataHolder.GetString2(525263))
        _nameList.Add(ManifestDataHolder.GetString2(525372))
        _nameList.Add(ManifestDataHolder.GetString2(525413))
        CompanyColumns.Add(ManifestDataHolder.GetString2(127857), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(525220))
        _nameList.Add(ManifestDataHolder.GetString2(525263))
        _nameList.Add(ManifestDataHolder.GetString2(525372))
        _nameList.Add(ManifestDataHolder.GetString2(525413))
        CompanyColumns.Add(ManifestDataHolder.GetString2(498653), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(525496))
        _nameList.Add(ManifestDataHolder.GetString2(525605))
        _nameList.Add(ManifestDataHolder.GetString2(525781))
        _nameList.Add(ManifestDataHolder.GetString2(525904))
        CompanyColumns.Add(ManifestDataHolder.GetString2(526027), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(526165))
        _nameList.Add(ManifestDataHolder.GetString2(526280))
        _nameList.Add(ManifestDataHolder.GetString2(526462))
        _nameList.Add(ManifestDataHolder.GetString2(526575))
        CompanyColumns.Add(ManifestDataHolder.GetString2(526688), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(526830))
        _nameList.Add(ManifestDataHolder.GetString2(526937))
        _nameList.Add(ManifestDataHolder.GetString2(527111))
        _nameList.Add(ManifestDataHolder.GetString2(527216))
        CompanyColumns.Add(ManifestDataHolder.GetString2(527321), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(527455))
        _nameList.Add(ManifestDataHolder.GetString2(527554))
        _nameList.Add(ManifestDataHolder.GetString2(527720))
        _nameList.Add(ManifestDataHolder.GetString2(527833))
        CompanyColumns.Add(ManifestDataHolder.GetString2(527946), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(528071))
        _nameList.Add(ManifestDataHolder.GetString2(528168))
        _nameList.Add(ManifestDataHolder.GetString2(528332))
        _nameList.Add(ManifestDataHolder.GetString2(528427))
        CompanyColumns.Add(ManifestDataHolder.GetString2(528522), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(528643))
        _nameList.Add(ManifestDataHolder.GetString2(528748))
        _nameList.Add(ManifestDataHolder.GetString2(528920))
        _nameList.Add(ManifestDataHolder.GetString2(529023))
        CompanyColumns.Add(ManifestDataHolder.GetString2(529126), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(523055))
        _nameList.Add(ManifestDataHolder.GetString2(510716))
        _nameList.Add(ManifestDataHolder.GetString2(523092))
        _nameList.Add(ManifestDataHolder.GetString2(523143))
        CompanyColumns.Add(ManifestDataHolder.GetString2(529256), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(529392))
        ' The only entry stored as a literal empty string rather than looked up, so position 1 of
        ' this list is always "".
        _nameList.Add("")
        _nameList.Add(ManifestDataHolder.GetString2(529475))
        _nameList.Add(ManifestDataHolder.GetString2(529556))
        CompanyColumns.Add(ManifestDataHolder.GetString2(529679), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(529893))
        _nameList.Add(ManifestDataHolder.GetString2(529950))
        _nameList.Add(ManifestDataHolder.GetString2(530073))
        _nameList.Add(ManifestDataHolder.GetString2(530128))
        CompanyColumns.Add(ManifestDataHolder.GetString2(128229), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(44795))
        _nameList.Add(ManifestDataHolder.GetString2(530195))
        _nameList.Add(ManifestDataHolder.GetString2(490951))
        _nameList.Add(ManifestDataHolder.GetString2(522042))
        CompanyColumns.Add(ManifestDataHolder.GetString2(127061), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(45514))
        _nameList.Add(ManifestDataHolder.GetString2(101619))
        _nameList.Add(ManifestDataHolder.GetString2(139648))
        _nameList.Add(ManifestDataHolder.GetString2(139541))
        CompanyColumns.Add(ManifestDataHolder.GetString2(126992), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(45514))
        _nameList.Add(ManifestDataHolder.GetString2(530200))
        _nameList.Add(ManifestDataHolder.GetString2(530285))
        _nameList.Add(ManifestDataHolder.GetString2(530366))
        CompanyColumns.Add(ManifestDataHolder.GetString2(126308), _nameList)
        ' These last lists repeat id 45514 in most positions and vary only one or two entries.
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(45514))
        _nameList.Add(ManifestDataHolder.GetString2(45514))
        _nameList.Add(ManifestDataHolder.GetString2(529475))
        _nameList.Add(ManifestDataHolder.GetString2(529556))
        CompanyColumns.Add(ManifestDataHolder.GetString2(530520), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(45514))
        _nameList.Add(ManifestDataHolder.GetString2(45514))
        _nameList.Add(ManifestDataHolder.GetString2(530633))
        _nameList.Add(ManifestDataHolder.GetString2(45514))
        CompanyColumns.Add(ManifestDataHolder.GetString2(530714), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(45514))
        _nameList.Add(ManifestDataHolder.GetString2(45514))
        _nameList.Add(ManifestDataHolder.GetString2(45514))
        _nameList.Add(ManifestDataHolder.GetString2(530835))
        CompanyColumns.Add(ManifestDataHolder.GetString2(530906), _nameList)
        _nameList = New List(Of String)()
        _nameList.Add(ManifestDataHolder.GetString2(45514))
        _nameList.Add(ManifestDataHolder.GetString2(45514))
        _nameList.Add(ManifestDataHolder.GetString2(524398))
        _nameList.Add(ManifestDataHolder.GetString2(45514))
        CompanyColumns.Add(ManifestDataHolder.GetString2(531017), _nameList)
    End Sub

    ''' <summary>
    ''' Returns the column name of the first cell whose address contains searchText, or "" when
    ''' there is no such cell. ValidateAndFillRows joins the result with a row number to form a cell
    ''' address.
    ''' </summary>
    Private Function FindCellAddressByText(searchText As String) As String
        ' The range text is built from a looked-up prefix, the column name at
        ' _selectedRange.EndCol shifted by a looked-up offset, and a looked-up suffix. The match
        ' tests the cell's Address, not its Data. Both sides are lowercased and "$" is removed, so
        ' a search for "D" becomes "d" and matches an address printed as "$D$1", which becomes
        ' "d1".
        Dim query = From cellItem In ReoGridControl1.CurrentWorksheet.Ranges(ManifestDataHolder.GetString2(510995) & ToColumnName(_selectedRange.EndCol + ManifestKeyHolder.GetInt(417608)) & ManifestDataHolder.GetString2(12221)).Cells Where cellItem.Address.ToString().ToLower.Replace("$", "").Contains(searchText.ToLower) Select cellItem

        Dim matches As List(Of Cell) = query.ToList
        Dim result As String
        ' Only when the match count is above a looked-up threshold does this take the match at a
        ' looked-up index, add a looked-up offset to its column, and convert that through
        ' ToColumnName.
        If matches.Count > ManifestKeyHolder.GetInt(417612) Then
            result = ToColumnName(matches(ManifestKeyHolder.GetInt(417616)).Position.Col + ManifestKeyHolder.GetInt(417620))
        Else
            result = ""
        End If
        Return result
    End Function
    ''' <summary>
    ''' Despite its name, returns row-number text for the first matching cell in a range built from
    ''' rowNumber, not a column name.
    ''' </summary>
    Private Function FindColumnAddress(searchText As String, rowNumber As Integer) As String
        ' The range is a looked-up prefix followed by rowNumber. As in FindCellAddressByText, the
        ' address text is compared case-insensitively with "$" removed.
        Dim query = From cellItem In ReoGridControl1.CurrentWorksheet.Ranges(ManifestDataHolder.GetString2(531134) & CStr(rowNumber)).Cells Where cellItem.Address.ToString.Replace("$", "").ToLower.Contains(searchText.ToLower) Select cellItem

        Dim matches As List(Of Cell) = query.ToList
        Dim result As String
        If matches.Count > ManifestKeyHolder.GetInt(417624) Then
            result = CStr(matches(ManifestKeyHolder.GetInt(417628)).Position.Row + ManifestKeyHolder.GetInt(417632))
        Else
            ' When nothing matches, this returns the text of a looked-up number rather than "", so
            ' callers always receive digits.
            result = CStr(ManifestKeyHolder.GetInt(417636))
        End If
        Return result
    End Function
    ''' <summary>
    ''' Works like FindColumnAddress but over a range whose start and end both use rowNumber, so it
    ''' covers only that one row.
    ''' </summary>
    Private Function FindRowAddress(searchText As String, rowNumber As Integer) As String
        ' The range text is prefix & rowNumber & separator & rowNumber, where the prefix and
        ' separator are both looked up.
        Dim query = From cellItem In ReoGridControl1.CurrentWorksheet.Ranges(ManifestDataHolder.GetString2(43469) & CStr(rowNumber) & ManifestDataHolder.GetString2(508778) & CStr(rowNumber)).Cells Where cellItem.Address.ToString.Replace("$", "").ToLower.Contains(searchText.ToLower) Select cellItem

        Dim matches As List(Of Cell) = query.ToList
        Dim result As String
        If matches.Count > ManifestKeyHolder.GetInt(417640) Then
            result = CStr(matches(ManifestKeyHolder.GetInt(417644)).Position.Row + ManifestKeyHolder.GetInt(417648))
        Else
            result = CStr(ManifestKeyHolder.GetInt(417652))
        End If
        Return result
    End Function

    ''' <summary>
    ''' Checks up to three cells in one column chosen by _reportCode, marks the failing ones red,
    ''' and returns True only when at least one cell was marked.
    ''' </summary>
    Private Function ValidateAndFillRows() As Boolean
        Dim isHighlighted As Boolean = False
        ' Clearing first means the red-painting loop below handles only the cells flagged in this
        ' call, not cells left over from an earlier call.
        _horizontalCellRefs.Clear()

        Dim columnName As String = ""
        ' Hashtable returns Nothing for a key it does not hold. An unknown _reportCode therefore
        ' skips every check and the function returns False.
        Dim columns As List(Of String) = CType(SignatoryColumns.Item(_reportCode), List(Of String))
        If columns IsNot Nothing Then
            ' Validation runs only when _viewMode is 0; in any other mode the function returns
            ' False without touching cells.
            If _viewMode = 0 Then
                ' The six report codes form three pairs, and each pair selects list entry 0, 1 or
                ' 2 as the search text. If _reportCode matches none of them, columnName stays ""
                ' and the addresses below are just row numbers.
                If _reportCode = ManifestDataHolder.GetString2(126669) Or _reportCode = ManifestDataHolder.GetString2(127305) Then
                    columnName = FindCellAddressByText(columns(0))
                ElseIf _reportCode = ManifestDataHolder.GetString2(512832) Or _reportCode = ManifestDataHolder.GetString2(522614) Then
                    columnName = FindCellAddressByText(columns(1))
                ElseIf _reportCode = ManifestDataHolder.GetString2(127061) Or _reportCode = ManifestDataHolder.GetString2(522954) Then
                    columnName = FindCellAddressByText(columns(2))
                End If
                ' Any exception raised while reading or styling cells is shown in a message box
                ' with a looked-up prefix. isHighlighted then keeps whatever value it had, which
                ' is False unless painting had already finished.
                Try
                    ' Builds the addresses row 3 to row 5 of the chosen column; with columnName
                    ' "C" these are "C3", "C4" and "C5".
                    For rowIndex As Integer = 3 To 5
                        ' Empty cells are skipped entirely: they are neither flagged nor reset to
                        ' white.
                        If CStr(ReoGridControl1.CurrentWorksheet.Cells(columnName & CStr(rowIndex)).Data) <> "" Then

                            ' The numeric test runs first, so the length test below only ever sees
                            ' numeric values.
                            If Not IsNumeric(ReoGridControl1.CurrentWorksheet.Cells(columnName & CStr(rowIndex)).Data) Then
                                Dim invalidIndex As Integer = _horizontalCellRefs.Add(columnName & CStr(rowIndex))

                            ElseIf Len(CStr(ReoGridControl1.CurrentWorksheet.Cells(columnName & CStr(rowIndex)).Data)) <> ManifestKeyHolder.GetInt(417732) Then

                                Dim lengthIndex As Integer = _horizontalCellRefs.Add(columnName & CStr(rowIndex))
                            ElseIf ReoGridControl1.CurrentWorksheet.Cells(columnName & CStr(rowIndex)).Style.BackColor = SolidColor.Red Then
                                ReoGridControl1.CurrentWorksheet.Cells(columnName & CStr(rowIndex)).Style.BackColor = Color.White

                            End If
                        End If
                    Next
                    ' Painting happens after the loop, once the collection holds every flagged
                    ' cell. Example: C3 is valid but red, C4 holds "12a", and C5 is numeric with
                    ' the wrong length. C3 is turned white, C4 and C5 are painted red, and the
                    ' function returns True.
                    If _horizontalCellRefs.Count > 0 Then
                        For refIndex As Integer = 0 To _horizontalCellRefs.Count - 1
                            ReoGridControl1.CurrentWorksheet.Cells(_horizontalCellRefs(refIndex)).Style.BackColor = SolidColor.Red

                        Next
                        isHighlighted = True
                    End If
                Catch ex As Exception
                    MsgBox(ManifestDataHolder.GetString2(531143) & ex.Message)
                End Try
            End If
        End If
        ' True means at least one cell was painted red in this call.
        Return isHighlighted
    End Function
End Class
