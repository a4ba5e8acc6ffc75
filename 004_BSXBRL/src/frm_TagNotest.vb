' Records the active spreadsheet cell against a tree-grid node and then recalculates related
' nodes. AddTagRows builds four rows that describe the cell and appends them to two of the node's
' own tables and to the shared Prevdt and TagTable. For certain nodes it then rebuilds parent
' rows, or writes amounts and refreshes the node called PrevYearNode from TagData. Finally it puts
' summary figures in lbl_Message and re-highlights the current node. AxSpreadsheet1, the AfterRow
' and AfterColumn offsets, CalendarTree, WebCombo1 and the shared tables Prevdt, TagTable,
' PrevDtDel, DtDel and TagData all hold state between calls.
Imports AdvancedDataGridView
Imports AxOWC11

Partial Public Class frm_TagNotes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The text of this combo decides which summary message, if any, AddTagRows writes to
    ''' lbl_Message near its end; declaring it WithEvents lets handlers with Handles clauses attach
    ''' to it.
    ''' </summary>
    Public WithEvents WebCombo1 As WebControl.WebCombo

    ''' <summary>
    ''' Takes the tree node that the active cell of AxSpreadsheet1 is being tagged to. Because the
    ''' long conditions below use VB's non-short-circuit Or and And, e.Parent.Cells and
    ''' ResolveTargetNode(e) are always evaluated, so e must have a parent. The node's cells are
    ''' treated as an ArrayList whose items include DataTables, and the new rows are added to those.
    ''' </summary>
    Private Sub AddTagRows(ByVal e As TreeGridNode)

        ' CollectSheetValues is read once; the same two positions of Prd are copied into each of
        ' the four rows built below, so every row carries identical values in those fields.
        Dim Prd As List(Of String) = CollectSheetValues()

        ' Passes the DataTable held at one index of the node's cell list to
        ' DataTableDuplicator.CopyTable, before any row is added to the node's tables in this
        ' call.
        Dim dttemp As DataTable = AppHelpers.DataTableDuplicator.CopyTable(CType(AppHelpers.IndexedItemReader.GetItem(CType(AppHelpers.NodeAccessor.GetCells(e), ArrayList), AppHelpers.EnumLookup.GetInt(340072)), DataTable))
        ' Each SetSheetFlag call passes a looked-up integer tested against zero. The calls come
        ' before and after the colour change and the cell write, so their order decides the sheet
        ' state at each write.
        AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheetObject(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1)), AppHelpers.EnumLookup.GetInt(340076) <> 0)
        ' Sets the interior colour of the active cell to a looked-up value, marking the cell on
        ' the sheet itself as well as in the tables.
        AppHelpers.InteriorColorSetter.ApplyValue(AppHelpers.InteriorGetter.GetInterior(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)), AppHelpers.EnumLookup.GetInt(340080))
        AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheetObject(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1)), AppHelpers.EnumLookup.GetInt(340084) <> 0)
        AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheetObject(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1)), AppHelpers.EnumLookup.GetInt(340088) <> 0)

        ' The target cell sits AfterRow rows and AfterColumn columns away from the active cell.
        ' For example, with the active cell at row 5, column 3 and offsets 1 and 2, this is row 6,
        ' column 5. A named member of that cell is then invoked late-bound with an empty argument
        ' array.
        Dim ConceptCell As Object = AppHelpers.MemberInvoker2.InvokeSheetMember(AppHelpers.ComInvoker.GetIndexedItem(AppHelpers.SheetCellsGetter.GetSheetCells(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1)), AppHelpers.RangeRowInfoReader.GetRow(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterRow, AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterColumn), Nothing, AppHelpers.ManifestDataHolder.GetString2(297320), New Object(AppHelpers.EnumLookup.GetInt(340092) - 1) {}, Nothing, Nothing, Nothing)
        Dim ConceptMember As String = AppHelpers.ManifestDataHolder.GetString2(297337)
        ' Builds the argument array for the late-bound set on ConceptCell; one slot is filled with
        ' a looked-up integer and any other slots stay Nothing.
        Dim ConceptArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(340096) - 1) {}
        ConceptArgs(AppHelpers.EnumLookup.GetInt(340100)) = AppHelpers.EnumLookup.GetInt(340104)
        ' Writes the ConceptMember property of the object returned above. The two trailing flags
        ' come from looked-up integers compared with zero.
        AppHelpers.LateComplexSetter.InvokeSet(ConceptCell, Nothing, ConceptMember, ConceptArgs, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(340108) <> 0, AppHelpers.EnumLookup.GetInt(340112) <> 0)
        ' Sets the sheet flag again after the write, so the sheet's final state comes from this
        ' call rather than the earlier ones.
        AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheetObject(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1)), AppHelpers.EnumLookup.GetInt(340116) <> 0)

        ' First row: it goes into the DataTable at one index of the node's own cell list. The
        ' value and address come from the offset cell, not from the active cell.
        Dim NewroweRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(CType(AppHelpers.IndexedItemReader.GetItem(CType(AppHelpers.NodeAccessor.GetCells(e), ArrayList), AppHelpers.EnumLookup.GetInt(340120)), DataTable))
        ' A fresh Object array is used for each row, so a slot that is never assigned stays
        ' Nothing.
        Dim NewroweValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(340124) - 1) {}
        NewroweValues(AppHelpers.EnumLookup.GetInt(340128)) = AppHelpers.EnumLookup.GetInt(340132)
        ' Single-argument array used to read one indexed member of the node's cells. The result
        ' becomes the row's tag key.
        Dim NewroweTagArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(340140) - 1) {}
        NewroweTagArgs(AppHelpers.EnumLookup.GetInt(340144)) = AppHelpers.EnumLookup.GetInt(340148)
        NewroweValues(AppHelpers.EnumLookup.GetInt(340136)) = AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.MemberInvoker2.InvokeSheetMember(AppHelpers.NodeAccessor.GetCells(e), Nothing, AppHelpers.ManifestDataHolder.GetString2(446219), NewroweTagArgs, Nothing, Nothing, Nothing)))
        ' The value is read from a named member of the offset cell and passed through
        ' SessionState.Clean and AsString. Every occurrence of one fixed substring is then
        ' replaced with an empty string before NumberConverter.Format runs.
        NewroweValues(AppHelpers.EnumLookup.GetInt(340152)) = AppHelpers.NumberConverter.Format(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.MemberInvoker2.InvokeSheetMember(AppHelpers.ComInvoker.GetIndexedItem(AppHelpers.SheetCellsGetter.GetSheetCells(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1)), AppHelpers.RangeRowInfoReader.GetRow(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterRow, AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterColumn), Nothing, AppHelpers.ManifestDataHolder.GetString2(33016), New Object(AppHelpers.EnumLookup.GetInt(340156) - 1) {}, Nothing, Nothing, Nothing))), AppHelpers.ManifestDataHolder.GetString2(4555), ""))
        ' The address is made of five parts: row text, a separator, column text, a second
        ' separator, and the sheet's column count. For row 6, column 5 and a 30-column sheet, the
        ' parts are "6", separator, "5", separator, "30".
        Dim NewroweAddress As String() = New String(AppHelpers.EnumLookup.GetInt(340164) - 1) {}
        NewroweAddress(AppHelpers.EnumLookup.GetInt(340168)) = AppHelpers.IndexBoxer.ToText(AppHelpers.RangeRowInfoReader.GetRow(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterRow)
        ' This separator string is also the one removed from the cell value above, so the address
        ' parts and the cleaned value share the same separator text.
        NewroweAddress(AppHelpers.EnumLookup.GetInt(340172)) = AppHelpers.ManifestDataHolder.GetString2(4555)
        NewroweAddress(AppHelpers.EnumLookup.GetInt(340176)) = AppHelpers.IndexBoxer.ToText(AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterColumn)
        NewroweAddress(AppHelpers.EnumLookup.GetInt(340180)) = AppHelpers.ManifestDataHolder.GetString2(285665)
        NewroweAddress(AppHelpers.EnumLookup.GetInt(340184)) = AppHelpers.IndexBoxer.ToText(AppHelpers.SheetColumnCount.GetCount(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1)))
        ' ArrayJoiner.JoinValues turns the five parts into the single address value stored in the
        ' row.
        NewroweValues(AppHelpers.EnumLookup.GetInt(340160)) = AppHelpers.ArrayJoiner.JoinValues(NewroweAddress)
        NewroweValues(AppHelpers.EnumLookup.GetInt(340188)) = AppHelpers.ListAccess.GetItem(Prd, AppHelpers.EnumLookup.GetInt(340192))
        NewroweValues(AppHelpers.EnumLookup.GetInt(340196)) = AppHelpers.ListAccess.GetItem(Prd, AppHelpers.EnumLookup.GetInt(340200))
        ' RowAdder.AddRow appends the row built from NewroweValues to the node's table.
        Dim Newrowe As DataRow = AppHelpers.RowAdder.AddRow(NewroweRows, NewroweValues)

        ' Second row: it goes into the shared Prevdt table. It matches the first row except that
        ' its value is read from a different named member of the same offset cell.
        Dim NewrowPrevdRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(Prevdt)
        Dim NewrowPrevdValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(340204) - 1) {}
        NewrowPrevdValues(AppHelpers.EnumLookup.GetInt(340208)) = AppHelpers.EnumLookup.GetInt(340212)
        Dim NewrowPrevdTagArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(340220) - 1) {}
        NewrowPrevdTagArgs(AppHelpers.EnumLookup.GetInt(340224)) = AppHelpers.EnumLookup.GetInt(340228)
        NewrowPrevdValues(AppHelpers.EnumLookup.GetInt(340216)) = AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.MemberInvoker2.InvokeSheetMember(AppHelpers.NodeAccessor.GetCells(e), Nothing, AppHelpers.ManifestDataHolder.GetString2(446219), NewrowPrevdTagArgs, Nothing, Nothing, Nothing)))
        ' Same value path as the first row, with the same substring removal and formatting, but it
        ' invokes a different member name on the offset cell.
        NewrowPrevdValues(AppHelpers.EnumLookup.GetInt(340232)) = AppHelpers.NumberConverter.Format(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.MemberInvoker2.InvokeSheetMember(AppHelpers.ComInvoker.GetIndexedItem(AppHelpers.SheetCellsGetter.GetSheetCells(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1)), AppHelpers.RangeRowInfoReader.GetRow(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterRow, AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterColumn), Nothing, AppHelpers.ManifestDataHolder.GetString2(6338), New Object(AppHelpers.EnumLookup.GetInt(340236) - 1) {}, Nothing, Nothing, Nothing))), AppHelpers.ManifestDataHolder.GetString2(4555), ""))
        Dim NewrowPrevdAddress As String() = New String(AppHelpers.EnumLookup.GetInt(340244) - 1) {}
        NewrowPrevdAddress(AppHelpers.EnumLookup.GetInt(340248)) = AppHelpers.IndexBoxer.ToText(AppHelpers.RangeRowInfoReader.GetRow(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterRow)
        NewrowPrevdAddress(AppHelpers.EnumLookup.GetInt(340252)) = AppHelpers.ManifestDataHolder.GetString2(4555)
        NewrowPrevdAddress(AppHelpers.EnumLookup.GetInt(340256)) = AppHelpers.IndexBoxer.ToText(AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) + AfterColumn)
        NewrowPrevdAddress(AppHelpers.EnumLookup.GetInt(340260)) = AppHelpers.ManifestDataHolder.GetString2(285665)
        NewrowPrevdAddress(AppHelpers.EnumLookup.GetInt(340264)) = AppHelpers.IndexBoxer.ToText(AppHelpers.SheetColumnCount.GetCount(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1)))
        NewrowPrevdValues(AppHelpers.EnumLookup.GetInt(340240)) = AppHelpers.ArrayJoiner.JoinValues(NewrowPrevdAddress)
        NewrowPrevdValues(AppHelpers.EnumLookup.GetInt(340268)) = AppHelpers.ListAccess.GetItem(Prd, AppHelpers.EnumLookup.GetInt(340272))
        NewrowPrevdValues(AppHelpers.EnumLookup.GetInt(340276)) = AppHelpers.ListAccess.GetItem(Prd, AppHelpers.EnumLookup.GetInt(340280))
        Dim NewrowPrevd As DataRow = AppHelpers.RowAdder.AddRow(NewrowPrevdRows, NewrowPrevdValues)

        ' Third row: it goes into another table of the node. Its value and address come from the
        ' active cell itself, without the AfterRow and AfterColumn offsets.
        Dim NewrowdRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(CType(AppHelpers.IndexedItemReader.GetItem(CType(AppHelpers.NodeAccessor.GetCells(e), ArrayList), AppHelpers.EnumLookup.GetInt(340284)), DataTable))
        Dim NewrowdValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(340288) - 1) {}
        NewrowdValues(AppHelpers.EnumLookup.GetInt(340292)) = AppHelpers.EnumLookup.GetInt(340296)
        Dim NewrowdTagArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(340304) - 1) {}
        NewrowdTagArgs(AppHelpers.EnumLookup.GetInt(340308)) = AppHelpers.EnumLookup.GetInt(340312)
        NewrowdValues(AppHelpers.EnumLookup.GetInt(340300)) = AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.MemberInvoker2.InvokeSheetMember(AppHelpers.NodeAccessor.GetCells(e), Nothing, AppHelpers.ManifestDataHolder.GetString2(446219), NewrowdTagArgs, Nothing, Nothing, Nothing)))
        ' Reads the active cell's value through RangeValueReader, passing
        ' System.Reflection.Missing.Value for the optional argument. It is then cleaned, the
        ' separator text is removed, and the result is formatted.
        NewrowdValues(AppHelpers.EnumLookup.GetInt(340316)) = AppHelpers.NumberConverter.Format(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RangeValueReader.GetRangeValue(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1), System.Reflection.Missing.Value))), AppHelpers.ManifestDataHolder.GetString2(4555), ""))
        Dim NewrowdAddress As String() = New String(AppHelpers.EnumLookup.GetInt(340324) - 1) {}
        ' No offset here: an active cell at row 5, column 3 gives "5" and "3" as the row and
        ' column parts.
        NewrowdAddress(AppHelpers.EnumLookup.GetInt(340328)) = AppHelpers.IndexBoxer.ToText(AppHelpers.RangeRowInfoReader.GetRow(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)))
        NewrowdAddress(AppHelpers.EnumLookup.GetInt(340332)) = AppHelpers.ManifestDataHolder.GetString2(4555)
        NewrowdAddress(AppHelpers.EnumLookup.GetInt(340336)) = AppHelpers.IndexBoxer.ToText(AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)))
        NewrowdAddress(AppHelpers.EnumLookup.GetInt(340340)) = AppHelpers.ManifestDataHolder.GetString2(285665)
        NewrowdAddress(AppHelpers.EnumLookup.GetInt(340344)) = AppHelpers.IndexBoxer.ToText(AppHelpers.SheetColumnCount.GetCount(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1)))
        NewrowdValues(AppHelpers.EnumLookup.GetInt(340320)) = AppHelpers.ArrayJoiner.JoinValues(NewrowdAddress)
        NewrowdValues(AppHelpers.EnumLookup.GetInt(340348)) = AppHelpers.ListAccess.GetItem(Prd, AppHelpers.EnumLookup.GetInt(340352))
        NewrowdValues(AppHelpers.EnumLookup.GetInt(340356)) = AppHelpers.ListAccess.GetItem(Prd, AppHelpers.EnumLookup.GetInt(340360))
        Dim Newrowd As DataRow = AppHelpers.RowAdder.AddRow(NewrowdRows, NewrowdValues)

        ' Fourth row: it goes into the shared TagTable with the same fields as the third row, so
        ' TagTable and the node's third table get matching entries.
        Dim NewrowARows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(TagTable)
        Dim NewrowAValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(340364) - 1) {}
        NewrowAValues(AppHelpers.EnumLookup.GetInt(340368)) = AppHelpers.EnumLookup.GetInt(340372)
        Dim NewrowATagArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(340380) - 1) {}
        NewrowATagArgs(AppHelpers.EnumLookup.GetInt(340384)) = AppHelpers.EnumLookup.GetInt(340388)
        NewrowAValues(AppHelpers.EnumLookup.GetInt(340376)) = AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.MemberInvoker2.InvokeSheetMember(AppHelpers.NodeAccessor.GetCells(e), Nothing, AppHelpers.ManifestDataHolder.GetString2(446219), NewrowATagArgs, Nothing, Nothing, Nothing)))
        NewrowAValues(AppHelpers.EnumLookup.GetInt(340392)) = AppHelpers.NumberConverter.Format(AppHelpers.StringReplacer.Replace(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.RangeValueReader.GetRangeValue(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1), System.Reflection.Missing.Value))), AppHelpers.ManifestDataHolder.GetString2(4555), ""))
        Dim NewrowAAddress As String() = New String(AppHelpers.EnumLookup.GetInt(340400) - 1) {}
        NewrowAAddress(AppHelpers.EnumLookup.GetInt(340404)) = AppHelpers.IndexBoxer.ToText(AppHelpers.RangeRowInfoReader.GetRow(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)))
        NewrowAAddress(AppHelpers.EnumLookup.GetInt(340408)) = AppHelpers.ManifestDataHolder.GetString2(4555)
        NewrowAAddress(AppHelpers.EnumLookup.GetInt(340412)) = AppHelpers.IndexBoxer.ToText(AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)))
        NewrowAAddress(AppHelpers.EnumLookup.GetInt(340416)) = AppHelpers.ManifestDataHolder.GetString2(285665)
        NewrowAAddress(AppHelpers.EnumLookup.GetInt(340420)) = AppHelpers.IndexBoxer.ToText(AppHelpers.SheetColumnCount.GetCount(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1)))
        NewrowAValues(AppHelpers.EnumLookup.GetInt(340396)) = AppHelpers.ArrayJoiner.JoinValues(NewrowAAddress)
        NewrowAValues(AppHelpers.EnumLookup.GetInt(340424)) = AppHelpers.ListAccess.GetItem(Prd, AppHelpers.EnumLookup.GetInt(340428))
        NewrowAValues(AppHelpers.EnumLookup.GetInt(340432)) = AppHelpers.ListAccess.GetItem(Prd, AppHelpers.EnumLookup.GetInt(340436))
        Dim NewrowA As DataRow = AppHelpers.RowAdder.AddRow(NewrowARows, NewrowAValues)

        ' The node's index is read late-bound from its cells and converted through Double, then
        ' Integer, then CInt. This chain lets the stored object be any numeric-convertible value.
        Dim NodeIndexArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(340440) - 1) {}
        NodeIndexArgs(AppHelpers.EnumLookup.GetInt(340444)) = AppHelpers.EnumLookup.GetInt(340448)
        ' FillNodeCells runs for e on both paths below, before the node-type test decides what
        ' else runs.
        FillNodeCells(CInt(AppHelpers.IntegerConverter.ToInteger(AppHelpers.DoubleConverter.ToDouble(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(e), NodeIndexArgs, Nothing)))), e)

        ' Each term normalises a cell's text, compares it with a fixed key, and tests the result
        ' against a looked-up integer. VB's And binds tighter than Or, so IsLinkedNode(e) pairs
        ' only with the empty-text test. The key with id 446648 is tested against two parent cells
        ' that use different looked-up indices.
        If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(ResolveTargetNode(e).Cells, AppHelpers.EnumLookup.GetInt(340452)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446595)), AppHelpers.EnumLookup.GetInt(340456) <> 0) = AppHelpers.EnumLookup.GetInt(340460) Or
            IsLinkedNode(e) And AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(ResolveTargetNode(e).Cells, AppHelpers.EnumLookup.GetInt(340464)))))), "", AppHelpers.EnumLookup.GetInt(340468) <> 0) = AppHelpers.EnumLookup.GetInt(340472) Or
            AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(e.Parent.Cells, AppHelpers.EnumLookup.GetInt(340476)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446648)), AppHelpers.EnumLookup.GetInt(340480) <> 0) = AppHelpers.EnumLookup.GetInt(340484) Or
            AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(e.Parent.Cells, AppHelpers.EnumLookup.GetInt(340488)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446711)), AppHelpers.EnumLookup.GetInt(340492) <> 0) = AppHelpers.EnumLookup.GetInt(340496) Or
            AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(e.Parent.Cells, AppHelpers.EnumLookup.GetInt(340500)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446782)), AppHelpers.EnumLookup.GetInt(340504) <> 0) = AppHelpers.EnumLookup.GetInt(340508) Or
            AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(e.Parent.Cells, AppHelpers.EnumLookup.GetInt(340512)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446845)), AppHelpers.EnumLookup.GetInt(340516) <> 0) = AppHelpers.EnumLookup.GetInt(340520) Or
            AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(e.Parent.Cells, AppHelpers.EnumLookup.GetInt(340524)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446912)), AppHelpers.EnumLookup.GetInt(340528) <> 0) = AppHelpers.EnumLookup.GetInt(340532) Or
            AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(e.Parent.Cells, AppHelpers.EnumLookup.GetInt(340536)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446959)), AppHelpers.EnumLookup.GetInt(340540) <> 0) = AppHelpers.EnumLookup.GetInt(340544) Or
            AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(e.Parent.Cells, AppHelpers.EnumLookup.GetInt(340548)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(446648)), AppHelpers.EnumLookup.GetInt(340552) <> 0) = AppHelpers.EnumLookup.GetInt(340556) Or
            AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(e.Parent.Cells, AppHelpers.EnumLookup.GetInt(340560)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(447034)), AppHelpers.EnumLookup.GetInt(340564) <> 0) = AppHelpers.EnumLookup.GetInt(340568) Or
            AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(e.Parent.Cells, AppHelpers.EnumLookup.GetInt(340572)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(447111)), AppHelpers.EnumLookup.GetInt(340576) <> 0) = AppHelpers.EnumLookup.GetInt(340580) Then

            ' Matched path: the index is read from the parent's cells, and AppendNodeRows works on
            ' the parent rather than on e.
            Dim ParentIndexArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(340584) - 1) {}
            ParentIndexArgs(AppHelpers.EnumLookup.GetInt(340588)) = AppHelpers.EnumLookup.GetInt(340592)
            AppendNodeRows(CInt(AppHelpers.IntegerConverter.ToInteger(AppHelpers.DoubleConverter.ToDouble(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(e.Parent), ParentIndexArgs, Nothing)))))
        Else
            ' Path for every other node: the amounts are written for e itself, using e's own
            ' index.
            Dim AmountIndexArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(340596) - 1) {}
            AmountIndexArgs(AppHelpers.EnumLookup.GetInt(340600)) = AppHelpers.EnumLookup.GetInt(340604)
            WriteNodeAmounts(CInt(AppHelpers.IntegerConverter.ToInteger(AppHelpers.DoubleConverter.ToDouble(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(e), AmountIndexArgs, Nothing)))), e)
            ' Second test: the target node's cell is compared with two keys. Only a match on
            ' either key refreshes PrevYearNode.
            If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(ResolveTargetNode(e).Cells, AppHelpers.EnumLookup.GetInt(340608)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(447192)), AppHelpers.EnumLookup.GetInt(340612) <> 0) = AppHelpers.EnumLookup.GetInt(340616) Or
                AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(ResolveTargetNode(e).Cells, AppHelpers.EnumLookup.GetInt(340620)))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(447257)), AppHelpers.EnumLookup.GetInt(340624) <> 0) = AppHelpers.EnumLookup.GetInt(340628) Then
                ' Walks the rows that one filter selects from one TagData table. Each row's id
                ' column is turned into an integer, and GetNode looks for that node under
                ' ResolveTargetNode(e).
                For Each dr As DataRow In AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(TagData), AppHelpers.EnumLookup.GetInt(340632)), AppHelpers.ManifestDataHolder.GetString2(447326))
                    Dim PrevYearNode As TreeGridNode = GetNode(CInt(AppHelpers.IntegerConverter.ToInteger(AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(dr, AppHelpers.ManifestDataHolder.GetString2(26016))))), ResolveTargetNode(e))
                    ' Rows whose id has no node under the target node are skipped; the Exit For
                    ' further down means only the first row that has a node gets processed.
                    If PrevYearNode IsNot Nothing Then
                        Dim PrevYearGrNode As TreeGridNode
                        ' Runs a second filtered selection on TagData with the same id-to-node
                        ' lookup. The loop stops at the first row whose node exists, and that node
                        ' becomes PrevYearGrNode.
                        For Each Prevdr As DataRow In AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(TagData), AppHelpers.EnumLookup.GetInt(340640)), AppHelpers.ManifestDataHolder.GetString2(447445))
                            PrevYearGrNode = GetNode(CInt(AppHelpers.IntegerConverter.ToInteger(AppHelpers.DoubleConverter.ToDouble(AppHelpers.RowFieldReader.GetColumnValue(Prevdr, AppHelpers.ManifestDataHolder.GetString2(26016))))), ResolveTargetNode(e))
                            If PrevYearGrNode IsNot Nothing Then
                                Exit For
                            End If
                        Next

                        ' DaysNode is found by name under the target node. Its cells supply the
                        ' second operand of both writes below.
                        Dim DaysNode As TreeGridNode = GetNodeByName(AppHelpers.ManifestDataHolder.GetString2(447570), ResolveTargetNode(e), AppHelpers.EnumLookup.GetInt(340652) <> 0)

                        ' Writes into one cell of PrevYearNode the + of PrevYearGrNode's cell and
                        ' DaysNode's cell, each cleaned, turned to text and formatted; the next
                        ' line repeats this for another pair of cell indices.
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(PrevYearNode.Cells, AppHelpers.EnumLookup.GetInt(340656)), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(PrevYearGrNode.Cells, AppHelpers.EnumLookup.GetInt(340660)))))) + AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(DaysNode.Cells, AppHelpers.EnumLookup.GetInt(340664)))))))
                        AppHelpers.CellWriter.SetValue(AppHelpers.CellCollectionAccessor.GetCell(PrevYearNode.Cells, AppHelpers.EnumLookup.GetInt(340668)), AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(PrevYearGrNode.Cells, AppHelpers.EnumLookup.GetInt(340672)))))) + AppHelpers.NumberConverter.Format(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(DaysNode.Cells, AppHelpers.EnumLookup.GetInt(340676)))))))

                        ' DataTableClearer.Clear is given the rows of two of PrevYearNode's
                        ' tables, chosen by looked-up indices. This happens before new rows are
                        ' added to PrevYearNode's tables below.
                        Dim ClearArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(340680) - 1) {}
                        ClearArgs(AppHelpers.EnumLookup.GetInt(340684)) = AppHelpers.EnumLookup.GetInt(340688)
                        AppHelpers.DataTableClearer.Clear(AppHelpers.RowCollectionProvider.GetRows(CType(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(PrevYearNode), ClearArgs, Nothing), DataTable)))
                        Dim ClearPrevArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(340692) - 1) {}
                        ClearPrevArgs(AppHelpers.EnumLookup.GetInt(340696)) = AppHelpers.EnumLookup.GetInt(340700)
                        AppHelpers.DataTableClearer.Clear(AppHelpers.RowCollectionProvider.GetRows(CType(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(PrevYearNode), ClearPrevArgs, Nothing), DataTable)))

                        ' Builds a row for one of PrevYearNode's tables from the cell values just
                        ' written, rather than from the spreadsheet. Two slots are set to empty
                        ' strings and no address is stored.
                        Dim AggrTableArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(340704) - 1) {}
                        AggrTableArgs(AppHelpers.EnumLookup.GetInt(340708)) = AppHelpers.EnumLookup.GetInt(340712)
                        Dim AggrRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(CType(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(PrevYearNode), AggrTableArgs, Nothing), DataTable))
                        Dim AggrValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(340716) - 1) {}
                        AggrValues(AppHelpers.EnumLookup.GetInt(340720)) = AppHelpers.EnumLookup.GetInt(340724)
                        Dim AggrTagArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(340732) - 1) {}
                        AggrTagArgs(AppHelpers.EnumLookup.GetInt(340736)) = AppHelpers.EnumLookup.GetInt(340740)
                        ' The tag key is read from PrevYearNode's cells with the same member name
                        ' used for e's rows, so these rows are keyed by PrevYearNode.
                        AggrValues(AppHelpers.EnumLookup.GetInt(340728)) = AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.MemberInvoker2.InvokeSheetMember(AppHelpers.NodeAccessor.GetCells(PrevYearNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(446219), AggrTagArgs, Nothing, Nothing, Nothing)))
                        AggrValues(AppHelpers.EnumLookup.GetInt(340744)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(PrevYearNode.Cells, AppHelpers.EnumLookup.GetInt(340748)))))
                        AggrValues(AppHelpers.EnumLookup.GetInt(340752)) = ""
                        ' This text field takes another PrevYearNode cell, cleaned and converted
                        ' to a string but not number-formatted.
                        AggrValues(AppHelpers.EnumLookup.GetInt(340756)) = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(PrevYearNode.Cells, AppHelpers.EnumLookup.GetInt(340760)))))
                        AggrValues(AppHelpers.EnumLookup.GetInt(340764)) = ""
                        Dim Aggrnewrow As DataRow = AppHelpers.RowAdder.AddRow(AggrRows, AggrValues)

                        ' A second row with the same layout goes into another table of
                        ' PrevYearNode, chosen by its own looked-up index.
                        Dim AggrPrevTableArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(340768) - 1) {}
                        AggrPrevTableArgs(AppHelpers.EnumLookup.GetInt(340772)) = AppHelpers.EnumLookup.GetInt(340776)
                        Dim AggrPrevRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(CType(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(PrevYearNode), AggrPrevTableArgs, Nothing), DataTable))
                        Dim AggrPrevValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(340780) - 1) {}
                        AggrPrevValues(AppHelpers.EnumLookup.GetInt(340784)) = AppHelpers.EnumLookup.GetInt(340788)
                        Dim AggrPrevTagArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(340796) - 1) {}
                        AggrPrevTagArgs(AppHelpers.EnumLookup.GetInt(340800)) = AppHelpers.EnumLookup.GetInt(340804)
                        AggrPrevValues(AppHelpers.EnumLookup.GetInt(340792)) = AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.MemberInvoker2.InvokeSheetMember(AppHelpers.NodeAccessor.GetCells(PrevYearNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(446219), AggrPrevTagArgs, Nothing, Nothing, Nothing)))
                        AggrPrevValues(AppHelpers.EnumLookup.GetInt(340808)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(PrevYearNode.Cells, AppHelpers.EnumLookup.GetInt(340812)))))
                        AggrPrevValues(AppHelpers.EnumLookup.GetInt(340816)) = ""
                        AggrPrevValues(AppHelpers.EnumLookup.GetInt(340820)) = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(PrevYearNode.Cells, AppHelpers.EnumLookup.GetInt(340824)))))
                        AggrPrevValues(AppHelpers.EnumLookup.GetInt(340828)) = ""
                        Dim AggrPrevnewrow As DataRow = AppHelpers.RowAdder.AddRow(AggrPrevRows, AggrPrevValues)

                        ' Adds a row to the shared PrevDtDel table. Only two slots are filled:
                        ' PrevYearNode's indexed value as a Double and an empty string. Every
                        ' other slot stays Nothing.
                        Dim PrevDelRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(PrevDtDel)
                        Dim PrevDelValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(340832) - 1) {}
                        Dim PrevDelArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(340840) - 1) {}
                        PrevDelArgs(AppHelpers.EnumLookup.GetInt(340844)) = AppHelpers.EnumLookup.GetInt(340848)
                        PrevDelValues(AppHelpers.EnumLookup.GetInt(340836)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(PrevYearNode), PrevDelArgs, Nothing))
                        PrevDelValues(AppHelpers.EnumLookup.GetInt(340852)) = ""
                        Dim PrevDelnewrow As DataRow = AppHelpers.RowAdder.AddRow(PrevDelRows, PrevDelValues)

                        ' The same two-field row is added to the shared DtDel table, using
                        ' PrevYearNode's indexed value as a Double.
                        Dim DelRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(DtDel)
                        Dim DelValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(340856) - 1) {}
                        Dim DelArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(340864) - 1) {}
                        DelArgs(AppHelpers.EnumLookup.GetInt(340868)) = AppHelpers.EnumLookup.GetInt(340872)
                        DelValues(AppHelpers.EnumLookup.GetInt(340860)) = AppHelpers.DoubleConverter.ToDouble(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(PrevYearNode), DelArgs, Nothing))
                        DelValues(AppHelpers.EnumLookup.GetInt(340876)) = ""
                        Dim Delnewrow As DataRow = AppHelpers.RowAdder.AddRow(DelRows, DelValues)

                        ' Adds a row to the shared Prevdt table with the same layout as the rows
                        ' added to PrevYearNode's tables, so Prevdt also records the refreshed
                        ' node.
                        Dim PrevRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(Prevdt)
                        Dim PrevValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(340880) - 1) {}
                        PrevValues(AppHelpers.EnumLookup.GetInt(340884)) = AppHelpers.EnumLookup.GetInt(340888)
                        Dim PrevTagArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(340896) - 1) {}
                        PrevTagArgs(AppHelpers.EnumLookup.GetInt(340900)) = AppHelpers.EnumLookup.GetInt(340904)
                        PrevValues(AppHelpers.EnumLookup.GetInt(340892)) = AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.MemberInvoker2.InvokeSheetMember(AppHelpers.NodeAccessor.GetCells(PrevYearNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(446219), PrevTagArgs, Nothing, Nothing, Nothing)))
                        PrevValues(AppHelpers.EnumLookup.GetInt(340908)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(PrevYearNode.Cells, AppHelpers.EnumLookup.GetInt(340912)))))
                        PrevValues(AppHelpers.EnumLookup.GetInt(340916)) = ""
                        PrevValues(AppHelpers.EnumLookup.GetInt(340920)) = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(PrevYearNode.Cells, AppHelpers.EnumLookup.GetInt(340924)))))
                        PrevValues(AppHelpers.EnumLookup.GetInt(340928)) = ""
                        Dim Prevnewrow As DataRow = AppHelpers.RowAdder.AddRow(PrevRows, PrevValues)

                        ' A matching row goes into TagTable, so TagTable gets a refreshed
                        ' PrevYearNode entry alongside the one added earlier for e.
                        Dim TagRows As DataRowCollection = AppHelpers.RowCollectionProvider.GetRows(TagTable)
                        Dim TagValues As Object() = New Object(AppHelpers.EnumLookup.GetInt(340932) - 1) {}
                        TagValues(AppHelpers.EnumLookup.GetInt(340936)) = AppHelpers.EnumLookup.GetInt(340940)
                        Dim TagArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(340948) - 1) {}
                        TagArgs(AppHelpers.EnumLookup.GetInt(340952)) = AppHelpers.EnumLookup.GetInt(340956)
                        TagValues(AppHelpers.EnumLookup.GetInt(340944)) = AppHelpers.NumberConverter.Format(AppHelpers.KeyConverter.ToKey(AppHelpers.MemberInvoker2.InvokeSheetMember(AppHelpers.NodeAccessor.GetCells(PrevYearNode), Nothing, AppHelpers.ManifestDataHolder.GetString2(446219), TagArgs, Nothing, Nothing, Nothing)))
                        TagValues(AppHelpers.EnumLookup.GetInt(340960)) = AppHelpers.NumberConverter.Format(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(PrevYearNode.Cells, AppHelpers.EnumLookup.GetInt(340964)))))
                        TagValues(AppHelpers.EnumLookup.GetInt(340968)) = ""
                        TagValues(AppHelpers.EnumLookup.GetInt(340972)) = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(PrevYearNode.Cells, AppHelpers.EnumLookup.GetInt(340976)))))
                        TagValues(AppHelpers.EnumLookup.GetInt(340980)) = ""
                        Dim Tagnewrow As DataRow = AppHelpers.RowAdder.AddRow(TagRows, TagValues)

                        ' Ends the outer loop after the first node found, so at most one
                        ' PrevYearNode is refreshed per call.
                        Exit For
                    End If
                Next
            End If
        End If

        ' Runs on every path once the rows are added: e's font is reset and the selection is saved
        ' before the summary label is refreshed.
        SetRegularFont(e)
        saveSelectedNode()

        ' The combo's text is compared with a fixed key, and a comparison result of 0 selects this
        ' branch. Any other text that also fails the ElseIf test leaves lbl_Message unchanged.
        If AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetText(WebCombo1), AppHelpers.ManifestDataHolder.GetString2(218516), AppHelpers.EnumLookup.GetInt(340988) <> 0) = 0 Then
            Try
                Dim Test As TreeGridNode
                ' The named nodes are looked up with Test as their parent. If a lookup's result
                ' makes .Cells or the conversions fail, the exception is caught and the label is
                ' cleared.
                Test = GetNodeByName(AppHelpers.ManifestDataHolder.GetString2(296165), Nothing, AppHelpers.EnumLookup.GetInt(340992) <> 0)
                Dim Liabilities As TreeGridNode
                Liabilities = GetNodeByName(AppHelpers.ManifestDataHolder.GetString2(296222), Test, AppHelpers.EnumLookup.GetInt(340996) <> 0)
                Dim Current_Liab As TreeGridNode
                Current_Liab = GetNodeByName(AppHelpers.ManifestDataHolder.GetString2(296251), Test, AppHelpers.EnumLookup.GetInt(341000) <> 0)
                ' Shows two differences, each Liabilities minus Current_Liab, for two pairs of
                ' cell indices. For example, 1500 and 600 give 900 in that slot.
                AppHelpers.LabelTextSetter.SetText(lbl_Message, AppHelpers.FilterBuilder2.Concat(AppHelpers.ManifestDataHolder.GetString2(448505), AppHelpers.DoubleBoxer.ToText(AppHelpers.DoubleConverter.ToDouble(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(Liabilities.Cells, AppHelpers.EnumLookup.GetInt(341004)))) - AppHelpers.DoubleConverter.ToDouble(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(Current_Liab.Cells, AppHelpers.EnumLookup.GetInt(341008))))), AppHelpers.ManifestDataHolder.GetString2(296379), AppHelpers.DoubleBoxer.ToText(AppHelpers.DoubleConverter.ToDouble(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(Liabilities.Cells, AppHelpers.EnumLookup.GetInt(341012)))) - AppHelpers.DoubleConverter.ToDouble(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(Current_Liab.Cells, AppHelpers.EnumLookup.GetInt(341016)))))))
            Catch ex As Exception
                ' The label is cleared before the message box, so stale figures are not left
                ' beside the error.
                AppHelpers.LabelTextSetter.SetText(lbl_Message, "")
                Dim response As DialogResult
                response = AppHelpers.MessageDisplayer.Show(AppHelpers.ManifestDataHolder.GetString2(296418))
            End Try
        ElseIf AppHelpers.StringComparer.CompareString(AppHelpers.ComboSelection.GetText(WebCombo1), AppHelpers.ManifestDataHolder.GetString2(218543), AppHelpers.EnumLookup.GetInt(341020) <> 0) = 0 Then
            ' Second summary: it looks up the node named bs at the root and then EQL under it.
            Try
                Dim bs As TreeGridNode
                bs = GetNodeByName(AppHelpers.ManifestDataHolder.GetString2(112381), Nothing, AppHelpers.EnumLookup.GetInt(341024) <> 0)
                Dim EQL As TreeGridNode
                EQL = GetNodeByName(AppHelpers.ManifestDataHolder.GetString2(296507), bs, AppHelpers.EnumLookup.GetInt(341028) <> 0)
                ' Unlike the first summary, this one shows two EQL cell values directly, each
                ' converted to Double and then to text, with no subtraction.
                AppHelpers.LabelTextSetter.SetText(lbl_Message, AppHelpers.FilterBuilder2.Concat(AppHelpers.ManifestDataHolder.GetString2(296534), AppHelpers.DoubleBoxer.ToText(AppHelpers.DoubleConverter.ToDouble(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(EQL.Cells, AppHelpers.EnumLookup.GetInt(341032))))), AppHelpers.ManifestDataHolder.GetString2(296379), AppHelpers.DoubleBoxer.ToText(AppHelpers.DoubleConverter.ToDouble(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(EQL.Cells, AppHelpers.EnumLookup.GetInt(341036)))))))
            Catch ex As Exception
                ' On any failure in the lookups or conversions the label is cleared and a fixed
                ' message is shown.
                AppHelpers.LabelTextSetter.SetText(lbl_Message, "")
                Dim response As DialogResult
                response = AppHelpers.MessageDisplayer.Show(AppHelpers.ManifestDataHolder.GetString2(296605))
            End Try
        End If

        ' Tests CalendarTree.CurrentNode, not e. Because Or does not short-circuit, both
        ' IsSubScheduleNode and IsLinkedNode are called every time.
        If IsSubScheduleNode(CalendarTree.CurrentNode) Or IsLinkedNode(CalendarTree.CurrentNode) Then
            Dim CurrentIndexArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(341040) - 1) {}
            CurrentIndexArgs(AppHelpers.EnumLookup.GetInt(341044)) = AppHelpers.EnumLookup.GetInt(341048)
            ' The current node's index is read and converted the same way as e's, then passed to
            ' ApplyNodeHighlight to re-apply its highlight.
            Dim Highlighted As Boolean = ApplyNodeHighlight(CInt(AppHelpers.IntegerConverter.ToInteger(AppHelpers.DoubleConverter.ToDouble(AppHelpers.LateIndexReader.InvokeGet(AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode), CurrentIndexArgs, Nothing)))))
        End If

    End Sub

End Class
