' Partial form code that moves spreadsheet content out to files and handles several tree-grid
' actions for frm_TagNotes. ExportSpreadsheet saves the sheets of the AxSpreadsheet1 control to a
' chosen file. ExportToExcel does the same, then opens that file in an Excel instance created
' through COM, makes three passes over tables in TagData that write note text into cells addressed
' by packed reference strings, and saves the workbook. The remaining handlers work on CalendarTree
' nodes: highlighting, a delete prompt, name checks, locking cells and opening the data folder.
' The shared state is the TagData data set, the CalendarTree grid and the spreadsheet control, and
' each Excel step depends on the file the export step has just written.
Partial Class frm_TagNotes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the current node, then, for sub-schedule nodes only, reads one value from the node's
    ''' cells by a late-bound indexed get and passes it to ApplyNodeHighlight as an Integer.
    ''' </summary>
    Private Sub RefreshCurrentNode(sender As Object, e As EventArgs)
        ' The save runs for every current node, including ones that fail the sub-schedule test and
        ' so get no highlight.
        SaveNodeChanges(CalendarTree.CurrentNode)
        If IsSubScheduleNode(CalendarTree.CurrentNode) Then
            Dim nodeCells As Object = AppHelpers.NodeAccessor.GetCells(CalendarTree.CurrentNode)
            ' In VB, New Object(n - 1) {} creates n elements, so the array length equals the
            ' EnumLookup value. The slot chosen below holds the index passed to the late-bound
            ' get.
            Dim cellArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(336364) - 1) {}
            cellArgs(AppHelpers.EnumLookup.GetInt(336368)) = AppHelpers.EnumLookup.GetInt(336372)
            ' The value is unwrapped, converted to Double, rounded, cut to its whole part by Fix
            ' and narrowed by CInt. A result outside the Integer range makes CInt throw
            ' OverflowException, which propagates out of this handler because nothing here catches
            ' it.
            ApplyNodeHighlight(CInt(Fix(AppHelpers.IntegerConverter.Round(AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.LateIndexReader.InvokeGet(nodeCells, cellArgs, Nothing)))))))
        End If
    End Sub

    Private Sub CloseForm(sender As Object, e As EventArgs) Handles btn_Close.Click
        ' All closing work is delegated to FormCloser, with this form passed as the target.
        AppHelpers.FormCloser.CloseForm(Me)
    End Sub

    ''' <summary>
    ''' Shows a save dialog and, on the accepted result, applies a flag to every sheet of
    ''' AxSpreadsheet1 before exporting the control to the chosen file. The export action and format
    ''' come from EnumLookup and are cast to the OWC11 enums. Any failure is logged and recovered
    ''' here, so callers never see an exception. A dismissed dialog leaves the method without
    ''' touching the control.
    ''' </summary>
    Private Sub ExportSpreadsheet()
        Dim dialog As SaveFileDialog = AppHelpers.DialogFactory.CreateSaveDialog()
        AppHelpers.DialogTitleSetter.SetTitle(dialog, AppHelpers.ManifestDataHolder.GetString2(454230))
        AppHelpers.DialogFilter.SetFilter(dialog, AppHelpers.ManifestDataHolder.GetString2(454249))
        Dim fileName As String = ""
        Dim sheetEnumerator As IEnumerator = Nothing
        ' The dialog result is compared as an Integer against an EnumLookup value. Any other
        ' result skips the whole export, and fileName stays empty.
        If CInt(AppHelpers.DialogRunner2.ShowDialog(dialog)) = AppHelpers.EnumLookup.GetInt(336376) Then
            fileName = AppHelpers.FileNameReader.GetFileName(dialog)
            Try
                Try
                    ' Every sheet must get its flag before ExportSheet runs, because the export
                    ' reads the control in its current state.
                    sheetEnumerator = AppHelpers.CollectionEnumeratorGetter.GetEnumerator(AppHelpers.SpreadsheetSheetGetter.GetSheets(AxSpreadsheet1))
                    While AppHelpers.EnumeratorMoveNext.MoveNext(sheetEnumerator)
                        ' Each enumerated item is cast to OWC11.Worksheet.
                        ' ComObjectAccess.GetSheet then supplies the object whose flag is set, and
                        ' the Boolean comes from an EnumLookup value compared with zero.
                        AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(CType(AppHelpers.EnumeratorCurrent.GetCurrent(sheetEnumerator), OWC11.Worksheet)), AppHelpers.EnumLookup.GetInt(336380) <> 0)
                    End While
                Finally
                    ' The enumerator is disposed even when setting a flag throws. In that case the
                    ' exception reaches the outer Catch, and ExportSheet is skipped.
                    If TypeOf sheetEnumerator Is IDisposable Then
                        AppHelpers.ComponentCleaner.DisposeUtil(TryCast(sheetEnumerator, IDisposable))
                    End If
                End Try
                ' This is reached only if the sheet loop finished without an exception.
                AppHelpers.SheetExporter.ExportSheet(AxSpreadsheet1, fileName, CType(AppHelpers.EnumLookup.GetInt(336384), OWC11.SheetExportActionEnum), CType(AppHelpers.EnumLookup.GetInt(336388), OWC11.SheetExportFormat))
            Catch ex As Exception
                ' The error is logged before Recover runs, and the method then returns normally.
                AppHelpers.ErrorLogger.LogException(ex)
                AppHelpers.ErrorHandler.Recover()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Exports the spreadsheet as ExportSpreadsheet does, then reopens the written file in an Excel
    ''' application created from a CLSID and fills it from TagData in three passes. Each pass reads
    ''' a packed cell reference per row, skips empty ones, parses row, column and sheet from it,
    ''' obtains the cell by a late-bound call and writes a value found in a notes table by the row's
    ''' id. The second pass also copies one member from a source cell to a target cell first. The
    ''' workbook is saved and shown last.
    ''' </summary>
    Private Sub ExportToExcel()
        Dim dialog As SaveFileDialog = AppHelpers.DialogFactory.CreateSaveDialog()
        AppHelpers.DialogTitleSetter.SetTitle(dialog, AppHelpers.ManifestDataHolder.GetString2(454230))
        AppHelpers.DialogFilter.SetFilter(dialog, AppHelpers.ManifestDataHolder.GetString2(454322))
        Dim fileName As String = ""
        Dim excelApp As Microsoft.Office.Interop.Excel.Application
        Dim workbook As Microsoft.Office.Interop.Excel.Workbook
        Dim sheetEnumerator As IEnumerator = Nothing
        Dim rowEnumerator As IEnumerator = Nothing
        Dim row As DataRow
        Dim cellRef As String
        Dim sheetIndex As Integer
        Dim rowIndex As Integer
        Dim columnIndex As Integer
        Dim callArgs As Object()
        Dim copyBack As Boolean()
        Dim noteId As Double
        Dim copyEnumerator As IEnumerator = Nothing
        Dim copyRow As DataRow
        Dim copyCellRef As String
        Dim copySheetIndex As Integer
        Dim copyRowIndex As Integer
        Dim copyColumnIndex As Integer
        Dim valueEnumerator As IEnumerator = Nothing
        ' As in ExportSpreadsheet, only the one accepted dialog result continues, and every other
        ' result returns without creating Excel.
        If CInt(AppHelpers.DialogRunner2.ShowDialog(dialog)) = AppHelpers.EnumLookup.GetInt(336392) Then
            fileName = AppHelpers.FileNameReader.GetFileName(dialog)
            ' The Excel application is created from a GUID string resolved to a COM type. This
            ' happens before the Try, so a creation failure leaves the method without being logged
            ' here. No step in this method closes the instance.
            excelApp = CType(AppHelpers.TypeInstanceFactory.CreateInstance(AppHelpers.ComTypeResolver.GetTypeFromClsid(New Guid(AppHelpers.ManifestDataHolder.GetString2(44382)))), Microsoft.Office.Interop.Excel.Application)
            Try
                Try
                    sheetEnumerator = AppHelpers.CollectionEnumeratorGetter.GetEnumerator(AppHelpers.SpreadsheetSheetGetter.GetSheets(AxSpreadsheet1))
                    While AppHelpers.EnumeratorMoveNext.MoveNext(sheetEnumerator)
                        AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(CType(AppHelpers.EnumeratorCurrent.GetCurrent(sheetEnumerator), OWC11.Worksheet)), AppHelpers.EnumLookup.GetInt(336396) <> 0)
                    End While
                Finally
                    If TypeOf sheetEnumerator Is IDisposable Then
                        AppHelpers.ComponentCleaner.DisposeUtil(TryCast(sheetEnumerator, IDisposable))
                    End If
                End Try
                ' Exporting must finish first, because the Open call below reads the file this
                ' call writes.
                AppHelpers.SheetExporter.ExportSheet(AxSpreadsheet1, fileName, CType(AppHelpers.EnumLookup.GetInt(336400), OWC11.SheetExportActionEnum), CType(AppHelpers.EnumLookup.GetInt(336404), OWC11.SheetExportFormat))
                ' Every optional Open parameter after the file name receives Missing.Value, so
                ' Excel applies its own defaults for them.
                workbook = excelApp.Workbooks.Open(fileName, AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                Dim workbookSheets As Microsoft.Office.Interop.Excel.Sheets = workbook.Sheets

                Try
                    ' First pass: the rows of one TagData table, chosen by an EnumLookup index.
                    rowEnumerator = AppHelpers.EnumeratorFactory4.GetEnumerator(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(TagData), AppHelpers.EnumLookup.GetInt(336408))))
                    While AppHelpers.EnumeratorMoveNext.MoveNext(rowEnumerator)
                        row = CType(AppHelpers.EnumeratorCurrent.GetCurrent(rowEnumerator), DataRow)
                        ' The reference text is read from a named column, passed through
                        ' SessionState.Clean and converted to a String before the emptiness test.
                        cellRef = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(296119)))))
                        ' The sheet, row and column defaults are reset for every row, so one row's
                        ' coordinates cannot carry over to the next.
                        sheetIndex = AppHelpers.EnumLookup.GetInt(336412)
                        rowIndex = AppHelpers.EnumLookup.GetInt(336416)
                        columnIndex = AppHelpers.EnumLookup.GetInt(336420)
                        ' A nonzero comparison result against the empty string means the reference
                        ' has content. Rows with an empty reference are skipped without any Excel
                        ' call.
                        If AppHelpers.StringComparer.CompareString(cellRef, "", AppHelpers.EnumLookup.GetInt(336424) <> 0) <> 0 Then
                            ' One reference string packs three numbers: the part before the first
                            ' marker is the row, the part between the markers is the column, and
                            ' the part after is the sheet index. Each parser reads only its own
                            ' part of the same string.
                            rowIndex = ParseNumberBeforeMarker(cellRef)
                            columnIndex = ParseNumberBetweenMarkers(cellRef)
                            sheetIndex = ParseNumberAfterMarker(cellRef)
                            ' Excel's Sheets collection is indexed from 1. This pass has no
                            ' per-row Try, so a bad sheet index, cell or note lookup here ends the
                            ' whole export before workbook.Save, and the outer Catch logs it.
                            Dim sheet As Object = workbook.Sheets(sheetIndex)
                            Dim cellMember As String = AppHelpers.ManifestDataHolder.GetString2(49567)
                            ' The cell is fetched by a late-bound member call with row and column
                            ' as its two arguments. Both the member name and the argument slots
                            ' come from the lookup helpers.
                            Dim cellArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(336428) - 1) {}
                            cellArgs(AppHelpers.EnumLookup.GetInt(336432)) = rowIndex
                            cellArgs(AppHelpers.EnumLookup.GetInt(336436)) = columnIndex
                            ' callArgs points at the same array that is passed to the call, so the
                            ' copy-back steps below read any argument values the call wrote back.
                            callArgs = cellArgs
                            ' These flags mark which arguments are copied back after the
                            ' late-bound call, as VB does for ByRef arguments. A True flag at a
                            ' slot makes the matching block below reassign rowIndex or
                            ' columnIndex.
                            Dim cellFlags As Boolean() = New Boolean(AppHelpers.EnumLookup.GetInt(336440) - 1) {}
                            cellFlags(AppHelpers.EnumLookup.GetInt(336444)) = AppHelpers.EnumLookup.GetInt(336448) <> 0
                            cellFlags(AppHelpers.EnumLookup.GetInt(336452)) = AppHelpers.EnumLookup.GetInt(336456) <> 0
                            copyBack = cellFlags
                            Dim cell As Object = AppHelpers.MemberInvoker2.InvokeSheetMember(sheet, Nothing, cellMember, cellArgs, Nothing, Nothing, cellFlags)
                            If copyBack(AppHelpers.EnumLookup.GetInt(336460)) Then
                                ' The copied-back value is unwrapped and changed to Integer before
                                ' the assignment, so a non-numeric value would throw here.
                                rowIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(336464))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                            End If
                            If copyBack(AppHelpers.EnumLookup.GetInt(336468)) Then
                                columnIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(336472))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                            End If
                            Dim valueMember As String = AppHelpers.ManifestDataHolder.GetString2(454395)
                            Dim valueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(336476) - 1) {}
                            Dim valueSlot As Integer = AppHelpers.EnumLookup.GetInt(336480)
                            ' The note text comes from another TagData table, filtered by the
                            ' row's id read as a Double in the next steps.
                            Dim notesTable As DataTable = AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(TagData), AppHelpers.EnumLookup.GetInt(336484))
                            Dim filterField As String = AppHelpers.ManifestDataHolder.GetString2(46450)
                            noteId = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(row, AppHelpers.ManifestDataHolder.GetString2(295252))))
                            ' Select returns the matching rows, and one of them is taken by an
                            ' EnumLookup index. If no row matches the id, indexing the empty
                            ' result throws. The chosen column's value goes through ToKey and
                            ' fills the single value argument.
                            valueArgs(valueSlot) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.[Select](notesTable, AppHelpers.FilterBuilder.BuildFilter(filterField, AppHelpers.DoubleBoxer.Box(noteId)))(AppHelpers.EnumLookup.GetInt(336488)), AppHelpers.ManifestDataHolder.GetString2(45964)))
                            ' Writes the value into the cell through a late-bound member call, and
                            ' the final Boolean comes from EnumLookup.
                            AppHelpers.MemberInvoker.CallMember(cell, Nothing, valueMember, valueArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(336492) <> 0)
                        End If
                    End While
                Finally
                    ' The row enumerator is released whether or not the pass completed.
                    If TypeOf rowEnumerator Is IDisposable Then
                        AppHelpers.ComponentCleaner.DisposeUtil(TryCast(rowEnumerator, IDisposable))
                    End If
                End Try

                Try
                    ' Second pass: the rows of another TagData table, whose cell reference is read
                    ' from a different column than in the first pass.
                    copyEnumerator = AppHelpers.EnumeratorFactory4.GetEnumerator(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(TagData), AppHelpers.EnumLookup.GetInt(336496))))
                    While AppHelpers.EnumeratorMoveNext.MoveNext(copyEnumerator)
                        copyRow = CType(AppHelpers.EnumeratorCurrent.GetCurrent(copyEnumerator), DataRow)
                        copyCellRef = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(296138)))))
                        copySheetIndex = AppHelpers.EnumLookup.GetInt(336500)
                        copyRowIndex = AppHelpers.EnumLookup.GetInt(336504)
                        copyColumnIndex = AppHelpers.EnumLookup.GetInt(336508)
                        If AppHelpers.StringComparer.CompareString(copyCellRef, "", AppHelpers.EnumLookup.GetInt(336512) <> 0) <> 0 Then
                            copyRowIndex = ParseNumberBeforeMarker(copyCellRef)
                            copyColumnIndex = ParseNumberBetweenMarkers(copyCellRef)
                            copySheetIndex = ParseNumberAfterMarker(copyCellRef)
                            ' This pass catches errors per row, so one failing row is logged and
                            ' the loop goes on with the next.
                            Try
                                ' Target cell lookup; it uses the same late-bound pattern and
                                ' copy-back rules as the first pass.
                                Dim targetSheet As Object = workbook.Sheets(copySheetIndex)
                                Dim targetMember As String = AppHelpers.ManifestDataHolder.GetString2(49567)
                                Dim targetArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(336516) - 1) {}
                                targetArgs(AppHelpers.EnumLookup.GetInt(336520)) = copyRowIndex
                                targetArgs(AppHelpers.EnumLookup.GetInt(336524)) = copyColumnIndex
                                callArgs = targetArgs
                                Dim targetFlags As Boolean() = New Boolean(AppHelpers.EnumLookup.GetInt(336528) - 1) {}
                                targetFlags(AppHelpers.EnumLookup.GetInt(336532)) = AppHelpers.EnumLookup.GetInt(336536) <> 0
                                targetFlags(AppHelpers.EnumLookup.GetInt(336540)) = AppHelpers.EnumLookup.GetInt(336544) <> 0
                                copyBack = targetFlags
                                Dim targetCell As Object = AppHelpers.MemberInvoker2.InvokeSheetMember(targetSheet, Nothing, targetMember, targetArgs, Nothing, Nothing, targetFlags)
                                If copyBack(AppHelpers.EnumLookup.GetInt(336548)) Then
                                    copyRowIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(336552))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                If copyBack(AppHelpers.EnumLookup.GetInt(336556)) Then
                                    copyColumnIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(336560))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                ' The same member name is read from the source cell in the copy
                                ' step and written to the target cell.
                                Dim setMember As String = AppHelpers.ManifestDataHolder.GetString2(6338)
                                Dim setArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(336564) - 1) {}
                                Dim setSlot As Integer = AppHelpers.EnumLookup.GetInt(336568)
                                ' The source cell is looked up on the same sheet with the
                                ' coordinates as they stand after the target lookup's copy-back.
                                Dim sourceSheet As Object = workbook.Sheets(copySheetIndex)
                                Dim sourceMember As String = AppHelpers.ManifestDataHolder.GetString2(49567)
                                Dim sourceArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(336572) - 1) {}
                                sourceArgs(AppHelpers.EnumLookup.GetInt(336576)) = copyRowIndex
                                sourceArgs(AppHelpers.EnumLookup.GetInt(336580)) = copyColumnIndex
                                callArgs = sourceArgs
                                Dim sourceFlags As Boolean() = New Boolean(AppHelpers.EnumLookup.GetInt(336584) - 1) {}
                                sourceFlags(AppHelpers.EnumLookup.GetInt(336588)) = AppHelpers.EnumLookup.GetInt(336592) <> 0
                                sourceFlags(AppHelpers.EnumLookup.GetInt(336596)) = AppHelpers.EnumLookup.GetInt(336600) <> 0
                                copyBack = sourceFlags
                                Dim sourceCell As Object = AppHelpers.MemberInvoker2.InvokeSheetMember(sourceSheet, Nothing, sourceMember, sourceArgs, Nothing, Nothing, sourceFlags)
                                If copyBack(AppHelpers.EnumLookup.GetInt(336604)) Then
                                    copyRowIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(336608))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                If copyBack(AppHelpers.EnumLookup.GetInt(336612)) Then
                                    copyColumnIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(336616))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                ' Reads the member from the source cell with an argument array
                                ' sized by EnumLookup, and stores the result in the one slot of
                                ' setArgs.
                                setArgs(setSlot) = AppHelpers.MemberInvoker2.InvokeSheetMember(sourceCell, Nothing, AppHelpers.ManifestDataHolder.GetString2(6338), New Object(AppHelpers.EnumLookup.GetInt(336620) - 1) {}, Nothing, Nothing, Nothing)
                                ' Writes the value read from the source cell onto the target cell.
                                ' The two trailing Booleans passed to the late-bound setter come
                                ' from EnumLookup.
                                AppHelpers.LateComplexSetter.SetMember(targetCell, Nothing, setMember, setArgs, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(336624) <> 0, AppHelpers.EnumLookup.GetInt(336628) <> 0)
                                ' A third lookup of the same coordinates gets the cell that
                                ' receives the note text, which is written exactly as in the first
                                ' pass.
                                Dim valueSheet As Object = workbook.Sheets(copySheetIndex)
                                Dim valueCellMember As String = AppHelpers.ManifestDataHolder.GetString2(49567)
                                Dim valueCellArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(336632) - 1) {}
                                valueCellArgs(AppHelpers.EnumLookup.GetInt(336636)) = copyRowIndex
                                valueCellArgs(AppHelpers.EnumLookup.GetInt(336640)) = copyColumnIndex
                                callArgs = valueCellArgs
                                Dim valueFlags As Boolean() = New Boolean(AppHelpers.EnumLookup.GetInt(336644) - 1) {}
                                valueFlags(AppHelpers.EnumLookup.GetInt(336648)) = AppHelpers.EnumLookup.GetInt(336652) <> 0
                                valueFlags(AppHelpers.EnumLookup.GetInt(336656)) = AppHelpers.EnumLookup.GetInt(336660) <> 0
                                copyBack = valueFlags
                                Dim valueCell As Object = AppHelpers.MemberInvoker2.InvokeSheetMember(valueSheet, Nothing, valueCellMember, valueCellArgs, Nothing, Nothing, valueFlags)
                                If copyBack(AppHelpers.EnumLookup.GetInt(336664)) Then
                                    copyRowIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(336668))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                If copyBack(AppHelpers.EnumLookup.GetInt(336672)) Then
                                    copyColumnIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(336676))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                Dim valueMember As String = AppHelpers.ManifestDataHolder.GetString2(454395)
                                Dim valueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(336680) - 1) {}
                                Dim valueSlot As Integer = AppHelpers.EnumLookup.GetInt(336684)
                                Dim notesTable As DataTable = AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(TagData), AppHelpers.EnumLookup.GetInt(336688))
                                Dim filterField As String = AppHelpers.ManifestDataHolder.GetString2(46450)
                                noteId = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(copyRow, AppHelpers.ManifestDataHolder.GetString2(295252))))
                                valueArgs(valueSlot) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.[Select](notesTable, AppHelpers.FilterBuilder.BuildFilter(filterField, AppHelpers.DoubleBoxer.Box(noteId)))(AppHelpers.EnumLookup.GetInt(336692)), AppHelpers.ManifestDataHolder.GetString2(45964)))
                                AppHelpers.MemberInvoker.CallMember(valueCell, Nothing, valueMember, valueArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(336696) <> 0)
                            Catch ex As Exception
                                ' Covers any failure in this row's lookups or writes. Values
                                ' already written for this row stay in the workbook.
                                AppHelpers.ErrorLogger.LogException(ex)
                                AppHelpers.ErrorHandler.Recover()
                            End Try
                        End If
                    End While
                Finally
                    If TypeOf copyEnumerator Is IDisposable Then
                        AppHelpers.ComponentCleaner.DisposeUtil(TryCast(copyEnumerator, IDisposable))
                    End If
                End Try

                Try
                    ' Third pass: it reads the reference from the same column name as the first
                    ' pass, but from the table chosen by its own EnumLookup index, and catches
                    ' errors per row.
                    valueEnumerator = AppHelpers.EnumeratorFactory4.GetEnumerator(AppHelpers.RowCollectionProvider.GetRows(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(TagData), AppHelpers.EnumLookup.GetInt(336700))))
                    While AppHelpers.EnumeratorMoveNext.MoveNext(valueEnumerator)
                        Dim valueRow As DataRow = CType(AppHelpers.EnumeratorCurrent.GetCurrent(valueEnumerator), DataRow)
                        Dim valueCellRef As String = AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(valueRow, AppHelpers.ManifestDataHolder.GetString2(296119)))))
                        Dim valueSheetIndex As Integer = AppHelpers.EnumLookup.GetInt(336704)
                        Dim valueRowIndex As Integer = AppHelpers.EnumLookup.GetInt(336708)
                        Dim valueColumnIndex As Integer = AppHelpers.EnumLookup.GetInt(336712)
                        ' Empty references are skipped here too, and the defaults above are reset
                        ' for every row.
                        If AppHelpers.StringComparer.CompareString(valueCellRef, "", AppHelpers.EnumLookup.GetInt(336716) <> 0) <> 0 Then
                            valueRowIndex = ParseNumberBeforeMarker(valueCellRef)
                            valueColumnIndex = ParseNumberBetweenMarkers(valueCellRef)
                            valueSheetIndex = ParseNumberAfterMarker(valueCellRef)
                            Try
                                Dim sheet As Object = workbook.Sheets(valueSheetIndex)
                                Dim cellMember As String = AppHelpers.ManifestDataHolder.GetString2(49567)
                                Dim cellArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(336720) - 1) {}
                                cellArgs(AppHelpers.EnumLookup.GetInt(336724)) = valueRowIndex
                                cellArgs(AppHelpers.EnumLookup.GetInt(336728)) = valueColumnIndex
                                callArgs = cellArgs
                                Dim cellFlags As Boolean() = New Boolean(AppHelpers.EnumLookup.GetInt(336732) - 1) {}
                                cellFlags(AppHelpers.EnumLookup.GetInt(336736)) = AppHelpers.EnumLookup.GetInt(336740) <> 0
                                cellFlags(AppHelpers.EnumLookup.GetInt(336744)) = AppHelpers.EnumLookup.GetInt(336748) <> 0
                                copyBack = cellFlags
                                ' The cell lookup uses the same pattern as the first pass, with
                                ' copy-back into valueRowIndex and valueColumnIndex.
                                Dim cell As Object = AppHelpers.MemberInvoker2.InvokeSheetMember(sheet, Nothing, cellMember, cellArgs, Nothing, Nothing, cellFlags)
                                If copyBack(AppHelpers.EnumLookup.GetInt(336752)) Then
                                    valueRowIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(336756))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                If copyBack(AppHelpers.EnumLookup.GetInt(336760)) Then
                                    valueColumnIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(callArgs(AppHelpers.EnumLookup.GetInt(336764))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                Dim valueMember As String = AppHelpers.ManifestDataHolder.GetString2(454395)
                                Dim valueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(336768) - 1) {}
                                Dim valueSlot As Integer = AppHelpers.EnumLookup.GetInt(336772)
                                Dim notesTable As DataTable = AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(TagData), AppHelpers.EnumLookup.GetInt(336776))
                                Dim filterField As String = AppHelpers.ManifestDataHolder.GetString2(46450)
                                noteId = AppHelpers.DoubleConverter.ToDouble(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RowFieldReader.GetColumnValue(valueRow, AppHelpers.ManifestDataHolder.GetString2(295252))))
                                ' The note text is found by the same id filter and row index
                                ' pattern as in the earlier passes, and a missing note row throws
                                ' into this row's Catch.
                                valueArgs(valueSlot) = AppHelpers.KeyConverter.ToKey(AppHelpers.RowFieldReader.GetColumnValue(AppHelpers.RowSelector2.[Select](notesTable, AppHelpers.FilterBuilder.BuildFilter(filterField, AppHelpers.DoubleBoxer.Box(noteId)))(AppHelpers.EnumLookup.GetInt(336780)), AppHelpers.ManifestDataHolder.GetString2(45964)))
                                AppHelpers.MemberInvoker.CallMember(cell, Nothing, valueMember, valueArgs, Nothing, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(336784) <> 0)
                            Catch ex As Exception
                                AppHelpers.ErrorLogger.LogException(ex)
                                AppHelpers.ErrorHandler.Recover()
                            End Try
                        End If
                    End While
                Finally
                    If TypeOf valueEnumerator Is IDisposable Then
                        AppHelpers.ComponentCleaner.DisposeUtil(TryCast(valueEnumerator, IDisposable))
                    End If
                End Try

                ' Saving to the opened file runs only after all three passes, so any pass that
                ' aborts the outer Try leaves the file as exported.
                workbook.Save()
                ' Application visibility and the visibility of one window, chosen by an EnumLookup
                ' index from Parent.Windows, are both set from EnumLookup values after the save.
                excelApp.Visible = AppHelpers.EnumLookup.GetInt(336788) <> 0
                excelApp.Parent.Windows(AppHelpers.EnumLookup.GetInt(336792)).Visible = AppHelpers.EnumLookup.GetInt(336796) <> 0
            Catch ex As Exception
                ' Any exception that escapes the passes skips the save and the visibility steps.
                ' It is logged and recovered, and the Excel instance stays as it was.
                AppHelpers.ErrorLogger.LogException(ex)
                AppHelpers.ErrorHandler.Recover()
            End Try
        End If
    End Sub

    Private Sub OnDeleteClick(sender As Object, e As EventArgs)
        ' The prompt text, caption, buttons and icon all come from the lookup helpers. Only the
        ' one matching result calls RefreshNode, and any other answer does nothing.
        If CInt(AppHelpers.MessageBoxPresenter.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(454416), AppHelpers.ManifestDataHolder.GetString2(5520), CType(AppHelpers.EnumLookup.GetInt(336800), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(336804), MessageBoxIcon))) = AppHelpers.EnumLookup.GetInt(336808) Then
            RefreshNode(CalendarTree.CurrentNode)
        End If
    End Sub

    Private Sub NoOpPlaceholder()
    End Sub

    ''' <summary>
    ''' Strips a marker text from the name, finds the node by that name and returns one of two
    ''' EnumLookup Booleans depending on whether the node has children.
    ''' </summary>
    Private Function HasChildNodeByName(nodeName As String) As Boolean
        ' The name is normalized before lookup, so callers may pass the name with or without the
        ' marker.
        nodeName = AppHelpers.StringReplacer.Replace(nodeName, AppHelpers.ManifestDataHolder.GetString2(297260), "")
        Dim result As Boolean
        If GetNodeByName(nodeName, Nothing, AppHelpers.EnumLookup.GetInt(336812) <> 0).HasChildren Then
            result = AppHelpers.EnumLookup.GetInt(336816) <> 0
        Else
            result = AppHelpers.EnumLookup.GetInt(336820) <> 0
        End If
        Return result
    End Function

    ''' <summary>
    ''' Checks a node's key cell against two TagData tables in order. A match count above the
    ''' threshold in the first table shows a message and returns one result. Otherwise, matches in
    ''' the second table return another result, and no match in either shows a different message and
    ''' returns a third. The first table wins when both match.
    ''' </summary>
    Private Function ValidateNodeName(node As AdvancedDataGridView.TreeGridNode) As Boolean
        Dim result As Boolean
        ' The key is the cell's value passed through ToKey and combined with a fixed manifest
        ' string. Both Select filters below reuse it.
        Dim nodeKey As String = AppHelpers.FilterBuilder.BuildFilter(AppHelpers.KeyConverter.ToKey(AppHelpers.CellValueReader.GetCellValue(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.EnumLookup.GetInt(336824)))), AppHelpers.ManifestDataHolder.GetString2(396755))
        ' The filter is a field name, the key and a closing fragment joined by FilterBuilder3, and
        ' only the length of the result is compared against the EnumLookup threshold.
        If AppHelpers.RowSelector2.[Select](AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(TagData), AppHelpers.EnumLookup.GetInt(336828)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45226), nodeKey, AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(336832) Then
            AppHelpers.MessageDisplayer.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(454666))
            result = AppHelpers.EnumLookup.GetInt(336836) <> 0
        ElseIf AppHelpers.RowSelector2.[Select](AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(TagData), AppHelpers.EnumLookup.GetInt(336840)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(45226), nodeKey, AppHelpers.ManifestDataHolder.GetString2(12688))).Length > AppHelpers.EnumLookup.GetInt(336844) Then
            result = AppHelpers.EnumLookup.GetInt(336848) <> 0
        Else
            AppHelpers.MessageDisplayer.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(454713))
            result = AppHelpers.EnumLookup.GetInt(336852) <> 0
        End If
        Return result
    End Function

    Private Sub OnSpareEventOne(sender As Object, e As EventArgs)
    End Sub

    Private Sub OnSpareEventTwo(sender As Object, e As EventArgs)
    End Sub

    Private Sub OnSpareEventThree(sender As Object, e As EventArgs)
    End Sub

    Private Sub OnSpareEventFour(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Handles a grid cell event by mapping the event's row index to its tree node and setting the
    ''' ReadOnly state of five of that node's cells. Each cell index and each flag comes from
    ''' EnumLookup.
    ''' </summary>
    Private Sub LockRowCells(sender As Object, e As DataGridViewCellEventArgs)
        ' The row index from the event selects a row of CalendarTree, and GetNodeForRow maps that
        ' row to its tree node.
        Dim node As AdvancedDataGridView.TreeGridNode = CalendarTree.GetNodeForRow(AppHelpers.GridRowGetter.GetRow(CalendarTree.Rows, AppHelpers.EventRowIndexReader.GetRowIndex(e)))
        AppHelpers.NodeCellReadOnlySetter.SetReadOnly(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.EnumLookup.GetInt(336856)), AppHelpers.EnumLookup.GetInt(336860) <> 0)
        AppHelpers.NodeCellReadOnlySetter.SetReadOnly(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.EnumLookup.GetInt(336864)), AppHelpers.EnumLookup.GetInt(336868) <> 0)
        AppHelpers.NodeCellReadOnlySetter.SetReadOnly(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.EnumLookup.GetInt(336872)), AppHelpers.EnumLookup.GetInt(336876) <> 0)
        AppHelpers.NodeCellReadOnlySetter.SetReadOnly(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.EnumLookup.GetInt(336880)), AppHelpers.EnumLookup.GetInt(336884) <> 0)
        AppHelpers.NodeCellReadOnlySetter.SetReadOnly(AppHelpers.CellCollectionAccessor.GetCell(node.Cells, AppHelpers.EnumLookup.GetInt(336888)), AppHelpers.EnumLookup.GetInt(336892) <> 0)
    End Sub

    ''' <summary>
    ''' Saves the grid and data state, shows a message, ensures the data directory exists and then
    ''' starts a process on a path built from the data folder. Only the process start is guarded.
    ''' </summary>
    Private Sub OpenDataFolder(sender As Object, e As EventArgs)
        ' State is saved before anything is shown or opened, so the folder reflects the current
        ' TagData and grid.
        AppHelpers.ExportState.SaveState(TagData, CalendarTree)
        AppHelpers.MessageDisplayer.ShowMessage(AppHelpers.ManifestDataHolder.GetString2(454740))
        ' Creating the directory first means the path handed to the process start exists. A
        ' failure here is not caught, so it propagates to the caller.
        AppHelpers.DirectoryCreator.CreateDirectory(AppHelpers.AppPaths2.GetDataPath())
        Try
            ' The target is the data path combined with a manifest string. A failed start is
            ' logged and recovered, so the handler returns normally.
            AppHelpers.ProcessStarter.Start(AppHelpers.FilterBuilder.BuildFilter(AppHelpers.AppPaths2.GetDataPath(), AppHelpers.ManifestDataHolder.GetString2(454793)))
        Catch ex As Exception
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try
    End Sub
End Class
