' Keeps the cells of three OWC11 spreadsheet controls (ExcelObj, AxSpreadsheet1 and Excel_AI) in
' numeric form, and sets a per-sheet flag through SheetProtectionToggler as the user edits, clicks
' and runs commands. Command and end-edit events pass cell text through ParseAmount and write the
' result back. One of two format strings is used, chosen by comparing ColumnCount with two
' looked-up values. Key, mouse and sender events all go to HandleKeyPress, which decides by which
' control has focus and where its active cell sits. Edits are followed by WriteAssetRows, and the
' ExcelObj command path also runs FormatWorkbook.
Partial Public Class frm_FixedAssetsExcel
    Inherits System.Windows.Forms.Form

#Region " Declaration "
#End Region

#Region " Method "
    ''' <summary>
    ''' Walks a block of ExcelObj cells row by row and column by column, reaching each cell through
    ''' late-bound calls on the worksheet's Cells object. A non-empty cell whose text equals one
    ''' fixed string is emptied. Any other non-empty cell gets a number format, and its value is
    ''' replaced by ParseAmount's result formatted with that same format string. One Try covers both
    ''' loops, so the first exception ends the whole pass and cells already rewritten stay
    ''' rewritten.
    ''' </summary>
    Private Sub ProcessSpreadsheetRows()
        Try
            ' The sheet flag is written only when EnabledFlagReader reports it set; otherwise it
            ' is left as found. The loops run either way.
            If AppHelpers.EnabledFlagReader.GetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj))) Then
                AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.EnumLookup.GetInt(291640) <> 0)
            End If
            ' Do...Loop While tests at the bottom, so the first row is processed even if the start
            ' value already exceeds the end value. The column loop behaves the same way.
            Dim rowIndex As Integer = AppHelpers.EnumLookup.GetInt(291644)
            Do
                ' One looked-up row index is skipped entirely, so none of its cells are read or
                ' rewritten; rowIndex still advances past it at the bottom of the loop.
                If rowIndex <> AppHelpers.EnumLookup.GetInt(291648) Then
                    ' columnIndex restarts at the same looked-up value on every row.
                    Dim columnIndex As Integer = AppHelpers.EnumLookup.GetInt(291652)
                    Do
                        ' The header cell comes from a fixed looked-up row rather than rowIndex,
                        ' so every row reads the same header row at the current column.
                        Dim headerRow As Object = AppHelpers.ComInvoker.GetItem(AppHelpers.WorksheetRangeReader.GetCells(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.EnumLookup.GetInt(291656), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                        ' This member name is reused for every cell lookup in this method. Each
                        ' lookup passes the column as the single argument to an object already
                        ' indexed by row.
                        Dim headerMember As String = AppHelpers.ManifestDataHolder.GetString2(49567)
                        ' args and copyBack alias headerArgs and headerCopyBack, so whatever the
                        ' late-bound call writes into those arrays is visible through the aliases
                        ' afterward.
                        Dim headerArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(291660) - 1) {}
                        headerArgs(AppHelpers.EnumLookup.GetInt(291664)) = columnIndex
                        Dim args As Object() = headerArgs
                        ' The boolean array tells the late-bound invoker which argument it may
                        ' write back; after the call, a set flag means the argument slot may hold
                        ' an updated value.
                        Dim headerCopyBack As Boolean() = New Boolean(AppHelpers.EnumLookup.GetInt(291668) - 1) {}
                        headerCopyBack(AppHelpers.EnumLookup.GetInt(291672)) = AppHelpers.EnumLookup.GetInt(291676) <> 0
                        Dim copyBack As Boolean() = headerCopyBack
                        Dim headerCell As Object = AppHelpers.MemberInvoker2.InvokeSheetMember(headerRow, Nothing, headerMember, headerArgs, Nothing, Nothing, headerCopyBack)
                        ' If the flag is still set, columnIndex is refreshed from the argument
                        ' slot as an Integer, so the loop counter follows anything the call wrote
                        ' back. The same pattern repeats after every cell lookup below.
                        If copyBack(AppHelpers.EnumLookup.GetInt(291680)) Then
                            columnIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(291684))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                        End If
                        Dim headerEmpty As Boolean = AppHelpers.ConditionalEqualityChecker.IsEqual(AppHelpers.MemberInvoker2.InvokeSheetMember(headerCell, Nothing, AppHelpers.ManifestDataHolder.GetString2(33016), New Object(AppHelpers.EnumLookup.GetInt(291688) - 1) {}, Nothing, Nothing, Nothing), Nothing, AppHelpers.EnumLookup.GetInt(291692) <> 0)
                        ' The Cells object is fetched again for each lookup rather than held in a
                        ' variable, so each step asks ExcelObj for its worksheet anew.
                        Dim rowCells As Object = AppHelpers.ComInvoker.GetItem(AppHelpers.WorksheetRangeReader.GetCells(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), rowIndex, AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                        Dim rowMember As String = AppHelpers.ManifestDataHolder.GetString2(49567)
                        Dim rowArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(291696) - 1) {}
                        rowArgs(AppHelpers.EnumLookup.GetInt(291700)) = columnIndex
                        args = rowArgs
                        Dim rowCopyBack As Boolean() = New Boolean(AppHelpers.EnumLookup.GetInt(291704) - 1) {}
                        rowCopyBack(AppHelpers.EnumLookup.GetInt(291708)) = AppHelpers.EnumLookup.GetInt(291712) <> 0
                        copyBack = rowCopyBack
                        ' This is the cell at the current row and column; its text decides which
                        ' of the three outcomes below applies.
                        Dim cell As Object = AppHelpers.MemberInvoker2.InvokeSheetMember(rowCells, Nothing, rowMember, rowArgs, Nothing, Nothing, rowCopyBack)
                        If copyBack(AppHelpers.EnumLookup.GetInt(291716)) Then
                            columnIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(291720))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                        End If
                        ' Text is read through a different member, passed through KeyConverter and
                        ' StringConverter2, and compared with the empty string using a looked-up
                        ' compare option. A cell that yields empty text is left untouched, and the
                        ' loop moves to the next column.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.MemberInvoker2.InvokeSheetMember(cell, Nothing, AppHelpers.ManifestDataHolder.GetString2(58785), New Object(AppHelpers.EnumLookup.GetInt(291724) - 1) {}, Nothing, Nothing, Nothing))), "", AppHelpers.EnumLookup.GetInt(291728) <> 0) <> 0 Then
                            ' The same position is looked up again before each further step
                            ' instead of reusing cell. Each lookup addresses the same cell unless
                            ' a copy-back has changed columnIndex.
                            Dim textRow As Object = AppHelpers.ComInvoker.GetItem(AppHelpers.WorksheetRangeReader.GetCells(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), rowIndex, AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                            Dim textMember As String = AppHelpers.ManifestDataHolder.GetString2(49567)
                            Dim textArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(291732) - 1) {}
                            textArgs(AppHelpers.EnumLookup.GetInt(291736)) = columnIndex
                            args = textArgs
                            Dim textCopyBack As Boolean() = New Boolean(AppHelpers.EnumLookup.GetInt(291740) - 1) {}
                            textCopyBack(AppHelpers.EnumLookup.GetInt(291744)) = AppHelpers.EnumLookup.GetInt(291748) <> 0
                            copyBack = textCopyBack
                            Dim textCell As Object = AppHelpers.MemberInvoker2.InvokeSheetMember(textRow, Nothing, textMember, textArgs, Nothing, Nothing, textCopyBack)
                            If copyBack(AppHelpers.EnumLookup.GetInt(291752)) Then
                                columnIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(291756))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                            End If
                            ' A cell whose text matches one fixed string from ManifestDataHolder
                            ' is blanked instead of parsed, so it never reaches ParseAmount.
                            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.MemberInvoker2.InvokeSheetMember(textCell, Nothing, AppHelpers.ManifestDataHolder.GetString2(58785), New Object(AppHelpers.EnumLookup.GetInt(291760) - 1) {}, Nothing, Nothing, Nothing))), AppHelpers.ManifestDataHolder.GetString2(6934), AppHelpers.EnumLookup.GetInt(291764) <> 0) = 0 Then
                                Dim clearRow As Object = AppHelpers.ComInvoker.GetItem(AppHelpers.WorksheetRangeReader.GetCells(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), rowIndex, AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                                Dim clearMember As String = AppHelpers.ManifestDataHolder.GetString2(49567)
                                Dim clearArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(291768) - 1) {}
                                clearArgs(AppHelpers.EnumLookup.GetInt(291772)) = columnIndex
                                args = clearArgs
                                Dim clearCopyBack As Boolean() = New Boolean(AppHelpers.EnumLookup.GetInt(291776) - 1) {}
                                clearCopyBack(AppHelpers.EnumLookup.GetInt(291780)) = AppHelpers.EnumLookup.GetInt(291784) <> 0
                                copyBack = clearCopyBack
                                Dim clearCell As Object = AppHelpers.MemberInvoker2.InvokeSheetMember(clearRow, Nothing, clearMember, clearArgs, Nothing, Nothing, clearCopyBack)
                                If copyBack(AppHelpers.EnumLookup.GetInt(291788)) Then
                                    columnIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(291792))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                End If
                                Dim clearValueMember As String = AppHelpers.ManifestDataHolder.GetString2(33016)
                                Dim clearValueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(291796) - 1) {}
                                clearValueArgs(AppHelpers.EnumLookup.GetInt(291800)) = ""
                                ' Writing an empty string through the value member empties the
                                ' cell. The two trailing booleans passed to SetMember come from
                                ' lookups.
                                AppHelpers.LateComplexSetter.SetMember(clearCell, Nothing, clearValueMember, clearValueArgs, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(291804) <> 0, AppHelpers.EnumLookup.GetInt(291808) <> 0)
                            Else
                                Dim amount As Double
                                ' ColumnCount picks the format string: either of two looked-up
                                ' values selects string 58269, and any other value selects 58274.
                                If ColumnCount = AppHelpers.EnumLookup.GetInt(291812) Or ColumnCount = AppHelpers.EnumLookup.GetInt(291816) Then
                                    Dim formatRow As Object = AppHelpers.ComInvoker.GetItem(AppHelpers.WorksheetRangeReader.GetCells(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), rowIndex, AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                                    Dim formatMember As String = AppHelpers.ManifestDataHolder.GetString2(49567)
                                    Dim formatArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(291820) - 1) {}
                                    formatArgs(AppHelpers.EnumLookup.GetInt(291824)) = columnIndex
                                    args = formatArgs
                                    Dim formatCopyBack As Boolean() = New Boolean(AppHelpers.EnumLookup.GetInt(291828) - 1) {}
                                    formatCopyBack(AppHelpers.EnumLookup.GetInt(291832)) = AppHelpers.EnumLookup.GetInt(291836) <> 0
                                    copyBack = formatCopyBack
                                    Dim formatCell As Object = AppHelpers.MemberInvoker2.InvokeSheetMember(formatRow, Nothing, formatMember, formatArgs, Nothing, Nothing, formatCopyBack)
                                    If copyBack(AppHelpers.EnumLookup.GetInt(291840)) Then
                                        columnIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(291844))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    End If
                                    ' The number format is set on the cell before its value is
                                    ' replaced, and NumberFormatter later receives the same format
                                    ' string, so the cell's format and the written text come from
                                    ' one string.
                                    Dim numberFormatMember As String = AppHelpers.ManifestDataHolder.GetString2(58794)
                                    Dim numberFormatArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(291848) - 1) {}
                                    numberFormatArgs(AppHelpers.EnumLookup.GetInt(291852)) = AppHelpers.ManifestDataHolder.GetString2(58269)
                                    AppHelpers.LateComplexSetter.SetMember(formatCell, Nothing, numberFormatMember, numberFormatArgs, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(291856) <> 0, AppHelpers.EnumLookup.GetInt(291860) <> 0)
                                    Dim valueRow As Object = AppHelpers.ComInvoker.GetItem(AppHelpers.WorksheetRangeReader.GetCells(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), rowIndex, AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                                    Dim valueMember As String = AppHelpers.ManifestDataHolder.GetString2(49567)
                                    Dim valueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(291864) - 1) {}
                                    valueArgs(AppHelpers.EnumLookup.GetInt(291868)) = columnIndex
                                    args = valueArgs
                                    Dim valueCopyBack As Boolean() = New Boolean(AppHelpers.EnumLookup.GetInt(291872) - 1) {}
                                    valueCopyBack(AppHelpers.EnumLookup.GetInt(291876)) = AppHelpers.EnumLookup.GetInt(291880) <> 0
                                    copyBack = valueCopyBack
                                    Dim valueCell As Object = AppHelpers.MemberInvoker2.InvokeSheetMember(valueRow, Nothing, valueMember, valueArgs, Nothing, Nothing, valueCopyBack)
                                    If copyBack(AppHelpers.EnumLookup.GetInt(291884)) Then
                                        columnIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(291888))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    End If
                                    ' newValueArgs and its slot index are prepared before the
                                    ' source cell is read. The slot is filled only after
                                    ' ParseAmount returns, so an exception while parsing leaves
                                    ' this cell's value unchanged.
                                    Dim newValueMember As String = AppHelpers.ManifestDataHolder.GetString2(33016)
                                    Dim newValueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(291892) - 1) {}
                                    Dim newValueIndex As Integer = AppHelpers.EnumLookup.GetInt(291896)
                                    Dim sourceRow As Object = AppHelpers.ComInvoker.GetItem(AppHelpers.WorksheetRangeReader.GetCells(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), rowIndex, AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                                    Dim sourceMember As String = AppHelpers.ManifestDataHolder.GetString2(49567)
                                    Dim sourceArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(291900) - 1) {}
                                    sourceArgs(AppHelpers.EnumLookup.GetInt(291904)) = columnIndex
                                    args = sourceArgs
                                    Dim sourceCopyBack As Boolean() = New Boolean(AppHelpers.EnumLookup.GetInt(291908) - 1) {}
                                    sourceCopyBack(AppHelpers.EnumLookup.GetInt(291912)) = AppHelpers.EnumLookup.GetInt(291916) <> 0
                                    copyBack = sourceCopyBack
                                    Dim sourceCell As Object = AppHelpers.MemberInvoker2.InvokeSheetMember(sourceRow, Nothing, sourceMember, sourceArgs, Nothing, Nothing, sourceCopyBack)
                                    If copyBack(AppHelpers.EnumLookup.GetInt(291920)) Then
                                        columnIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(291924))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    End If
                                    ' The current value is read through the value member, turned
                                    ' into text and parsed. ParseAmount's result then goes through
                                    ' NumberFormatter, and the cell receives NumberFormatter's
                                    ' output rather than the raw Double.
                                    amount = ParseAmount(AppHelpers.StringConverter.ToText(AppHelpers.MemberInvoker2.InvokeSheetMember(sourceCell, Nothing, AppHelpers.ManifestDataHolder.GetString2(33016), New Object(AppHelpers.EnumLookup.GetInt(291928) - 1) {}, Nothing, Nothing, Nothing)))
                                    newValueArgs(newValueIndex) = AppHelpers.NumberFormatter.Format(amount, AppHelpers.ManifestDataHolder.GetString2(58269))
                                    ' The value is written to valueCell, which addresses the same
                                    ' row and column as sourceCell, so the cell is overwritten in
                                    ' place.
                                    AppHelpers.LateComplexSetter.SetMember(valueCell, Nothing, newValueMember, newValueArgs, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(291932) <> 0, AppHelpers.EnumLookup.GetInt(291936) <> 0)
                                Else
                                    ' This branch repeats the steps above with format string 58274
                                    ' in place of 58269; a change to one branch usually needs the
                                    ' same change in the other.
                                    Dim formatRow As Object = AppHelpers.ComInvoker.GetItem(AppHelpers.WorksheetRangeReader.GetCells(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), rowIndex, AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                                    Dim formatMember As String = AppHelpers.ManifestDataHolder.GetString2(49567)
                                    Dim formatArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(291940) - 1) {}
                                    formatArgs(AppHelpers.EnumLookup.GetInt(291944)) = columnIndex
                                    args = formatArgs
                                    Dim formatCopyBack As Boolean() = New Boolean(AppHelpers.EnumLookup.GetInt(291948) - 1) {}
                                    formatCopyBack(AppHelpers.EnumLookup.GetInt(291952)) = AppHelpers.EnumLookup.GetInt(291956) <> 0
                                    copyBack = formatCopyBack
                                    Dim formatCell As Object = AppHelpers.MemberInvoker2.InvokeSheetMember(formatRow, Nothing, formatMember, formatArgs, Nothing, Nothing, formatCopyBack)
                                    If copyBack(AppHelpers.EnumLookup.GetInt(291960)) Then
                                        columnIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(291964))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    End If
                                    Dim numberFormatMember As String = AppHelpers.ManifestDataHolder.GetString2(58794)
                                    Dim numberFormatArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(291968) - 1) {}
                                    numberFormatArgs(AppHelpers.EnumLookup.GetInt(291972)) = AppHelpers.ManifestDataHolder.GetString2(58274)
                                    AppHelpers.LateComplexSetter.SetMember(formatCell, Nothing, numberFormatMember, numberFormatArgs, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(291976) <> 0, AppHelpers.EnumLookup.GetInt(291980) <> 0)
                                    Dim valueRow As Object = AppHelpers.ComInvoker.GetItem(AppHelpers.WorksheetRangeReader.GetCells(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), rowIndex, AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                                    Dim valueMember As String = AppHelpers.ManifestDataHolder.GetString2(49567)
                                    Dim valueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(291984) - 1) {}
                                    valueArgs(AppHelpers.EnumLookup.GetInt(291988)) = columnIndex
                                    args = valueArgs
                                    Dim valueCopyBack As Boolean() = New Boolean(AppHelpers.EnumLookup.GetInt(291992) - 1) {}
                                    valueCopyBack(AppHelpers.EnumLookup.GetInt(291996)) = AppHelpers.EnumLookup.GetInt(292000) <> 0
                                    copyBack = valueCopyBack
                                    Dim valueCell As Object = AppHelpers.MemberInvoker2.InvokeSheetMember(valueRow, Nothing, valueMember, valueArgs, Nothing, Nothing, valueCopyBack)
                                    If copyBack(AppHelpers.EnumLookup.GetInt(292004)) Then
                                        columnIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(292008))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    End If
                                    Dim newValueMember As String = AppHelpers.ManifestDataHolder.GetString2(33016)
                                    Dim newValueArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(292012) - 1) {}
                                    Dim newValueIndex As Integer = AppHelpers.EnumLookup.GetInt(292016)
                                    Dim sourceRow As Object = AppHelpers.ComInvoker.GetItem(AppHelpers.WorksheetRangeReader.GetCells(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), rowIndex, AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                                    Dim sourceMember As String = AppHelpers.ManifestDataHolder.GetString2(49567)
                                    Dim sourceArgs As Object() = New Object(AppHelpers.EnumLookup.GetInt(292020) - 1) {}
                                    sourceArgs(AppHelpers.EnumLookup.GetInt(292024)) = columnIndex
                                    args = sourceArgs
                                    Dim sourceCopyBack As Boolean() = New Boolean(AppHelpers.EnumLookup.GetInt(292028) - 1) {}
                                    sourceCopyBack(AppHelpers.EnumLookup.GetInt(292032)) = AppHelpers.EnumLookup.GetInt(292036) <> 0
                                    copyBack = sourceCopyBack
                                    Dim sourceCell As Object = AppHelpers.MemberInvoker2.InvokeSheetMember(sourceRow, Nothing, sourceMember, sourceArgs, Nothing, Nothing, sourceCopyBack)
                                    If copyBack(AppHelpers.EnumLookup.GetInt(292040)) Then
                                        columnIndex = CInt(AppHelpers.ValueTypeChanger.ChangeType(AppHelpers.ValueUnwrapper.GetObject(args(AppHelpers.EnumLookup.GetInt(292044))), AppHelpers.TypeResolver.ResolveType(GetType(Integer).TypeHandle)))
                                    End If
                                    amount = ParseAmount(AppHelpers.StringConverter.ToText(AppHelpers.MemberInvoker2.InvokeSheetMember(sourceCell, Nothing, AppHelpers.ManifestDataHolder.GetString2(33016), New Object(AppHelpers.EnumLookup.GetInt(292048) - 1) {}, Nothing, Nothing, Nothing)))
                                    newValueArgs(newValueIndex) = AppHelpers.NumberFormatter.Format(amount, AppHelpers.ManifestDataHolder.GetString2(58274))
                                    AppHelpers.LateComplexSetter.SetMember(valueCell, Nothing, newValueMember, newValueArgs, Nothing, Nothing, AppHelpers.EnumLookup.GetInt(292052) <> 0, AppHelpers.EnumLookup.GetInt(292056) <> 0)
                                End If
                            End If
                        End If
                        ' Step and end bound are looked up again on every iteration, and
                        ' columnIndex may already have been changed by a copy-back before this
                        ' step is added.
                        columnIndex += AppHelpers.EnumLookup.GetInt(292060)
                    Loop While columnIndex <= AppHelpers.EnumLookup.GetInt(292064)
                End If
                rowIndex += AppHelpers.EnumLookup.GetInt(292068)
            Loop While rowIndex <= AppHelpers.EnumLookup.GetInt(292072)
        Catch ex As Exception
            ' Handlers in this file that catch exceptions log them first, call
            ' ErrorHandler.Recover, and then return normally to the caller.
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Acts only on one command code; any other command from ExcelObj passes through with no sheet
    ''' change.
    ''' </summary>
    Private Sub OnCommandExecute(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_CommandExecuteEvent) Handles ExcelObj.CommandExecute
        If AppHelpers.ConditionalEqualityChecker.IsEqual(e.command, AppHelpers.EnumLookup.GetInt(292076), AppHelpers.EnumLookup.GetInt(292080) <> 0) Then
            ' The clearing pass runs only while AiCheckBox is unchecked. When it is checked, work
            ' starts directly at ProcessSpreadsheetRows.
            If Not AppHelpers.CheckBoxStateReader.IsChecked(AiCheckBox) Then
                Dim rowIndex As Integer = AppHelpers.EnumLookup.GetInt(292084)
                Do
                    ' Each row's cell in one fixed column is read, cleaned by SessionState.Clean
                    ' and TextConverter.Normalize, and compared with the empty string. The first
                    ' empty cell ends the pass, so rows after a gap are never cleared even if they
                    ' hold data.
                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.TextConverter.Normalize(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(rowIndex)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)))))), "", AppHelpers.EnumLookup.GetInt(292088) <> 0) = 0 Then
                        Exit Do
                    End If
                    ' Clears the cell in a second fixed column on the same row. The range
                    ' reference is built from that column string and the row number formatted by
                    ' IndexFormatter.
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(44536), AppHelpers.IndexFormatter.ToText(rowIndex)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), "")
                    rowIndex += AppHelpers.EnumLookup.GetInt(292092)
                Loop While rowIndex <= AppHelpers.EnumLookup.GetInt(292096)
            End If
            ' These three run in this order, so WriteAssetRows and FormatWorkbook see the values
            ' that ProcessSpreadsheetRows has already rewritten.
            ProcessSpreadsheetRows()
            WriteAssetRows(AppHelpers.EnumLookup.GetInt(292100))
            FormatWorkbook()
        End If
    End Sub

    ''' <summary>
    ''' Passes Nothing as the key arguments, so HandleKeyPress skips both of its early key checks
    ''' and decides only by focus and active cell.
    ''' </summary>
    Private Sub ForwardSenderKey(ByVal sender As System.Object, ByVal e As System.EventArgs)
        HandleKeyPress(AppHelpers.ValueUnwrapper.GetObject(sender), Nothing)
    End Sub

    ''' <summary>
    ''' After an ExcelObj edit whose active column lies beyond a looked-up column, the committed
    ''' value becomes ParseAmount's result as a boxed Double. The sheet is then recalculated and the
    ''' labels refreshed. Edits at or left of that column keep their text as typed and trigger
    ''' neither step.
    ''' </summary>
    Private Sub ProcessEndEdit(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_EndEditEvent) Handles ExcelObj.EndEdit
        Try
            If AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj)) > AppHelpers.EnumLookup.GetInt(292104) Then
                Dim amount As Double
                If ColumnCount = AppHelpers.EnumLookup.GetInt(292108) Or ColumnCount = AppHelpers.EnumLookup.GetInt(292112) Then
                    ' finalValue holds the same ByRef wrapper as e.finalValue; writing through it
                    ' with ByRefSetter replaces the value the edit commits.
                    Dim finalValue As OWC11.ByRef = e.finalValue
                    ' EditValueCopier reads the value as the user left it, and StringConverter
                    ' turns it into text for ParseAmount. If parsing throws, the catch below
                    ' leaves the typed value in place and skips the recalculation.
                    amount = ParseAmount(AppHelpers.StringConverter.ToText(AppHelpers.EditValueCopier.GetValue(e.finalValue)))
                    AppHelpers.ByRefSetter.SetValue(finalValue, AppHelpers.DoubleBoxer.Box(amount))
                Else
                    Dim finalValue As OWC11.ByRef = e.finalValue
                    amount = ParseAmount(AppHelpers.StringConverter.ToText(AppHelpers.EditValueCopier.GetValue(e.finalValue)))
                    AppHelpers.ByRefSetter.SetValue(finalValue, AppHelpers.DoubleBoxer.Box(amount))
                End If
                ' Recalculate runs before RefreshLabelValues, so anything that method reads from
                ' ExcelObj already reflects the new value.
                AppHelpers.SpreadsheetRefresher.Recalculate(ExcelObj)
                RefreshLabelValues(AppHelpers.EnumLookup.GetInt(292116))
            End If
        Catch ex As Exception
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' The body is empty, so any event wired to it changes nothing.
    ''' </summary>
    Private Sub NoOpHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub OnSheetKeyDown(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_KeyDownEvent) Handles ExcelObj.KeyDown
        ' One key pressed in one column bypasses everything in this handler.
        If Not (AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj)) = AppHelpers.EnumLookup.GetInt(292120) And e.keyCode = AppHelpers.EnumLookup.GetInt(292124)) Then
            ' Any of six looked-up key codes triggers a label refresh and an asset-row rewrite
            ' before the active cell itself is examined.
            If e.keyCode = AppHelpers.EnumLookup.GetInt(292128) Or e.keyCode = AppHelpers.EnumLookup.GetInt(292132) Or e.keyCode = AppHelpers.EnumLookup.GetInt(292136) Or e.keyCode = AppHelpers.EnumLookup.GetInt(292140) Or e.keyCode = AppHelpers.EnumLookup.GetInt(292144) Or e.keyCode = AppHelpers.EnumLookup.GetInt(292148) Then
                RefreshLabelValues(AppHelpers.EnumLookup.GetInt(292152))
                WriteAssetRows(AppHelpers.EnumLookup.GetInt(292156))
                ' The active cell must lie beyond a looked-up column and row, and its cleaned text
                ' must compare above a looked-up value. CompareString returns -1, 0 or 1; masking
                ' with &HFFFFFFFF turns -1 into 4294967295, so both sides compare as unsigned
                ' 32-bit values and a less-than result ranks above 0 and 1.
                If AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj)) > AppHelpers.EnumLookup.GetInt(292160) And AppHelpers.RangeRowInfoReader.GetRow(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj)) > AppHelpers.EnumLookup.GetInt(292164) And (CLng(AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RangeValueReader.GetValue(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), "", AppHelpers.EnumLookup.GetInt(292168) <> 0)) And &HFFFFFFFFL) > (CLng(AppHelpers.EnumLookup.GetInt(292172)) And &HFFFFFFFFL) Then
                    ' The active cell's cleaned value is replaced with ParseAmount's result. The
                    ' cell is fetched once to read the value and again as the write target.
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), ParseAmount(AppHelpers.SessionState.Clean(AppHelpers.ValueUnwrapper.GetObject(AppHelpers.RangeValueReader.GetValue(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))))
                End If
            End If
            ' A separate key code in either of two columns writes the ExcelObj sheet flag. This
            ' check runs after, and independently of, the six-key block.
            If e.keyCode = AppHelpers.EnumLookup.GetInt(292176) And (AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj)) = AppHelpers.EnumLookup.GetInt(292180) Or AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj)) = AppHelpers.EnumLookup.GetInt(292184)) Then
                AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.EnumLookup.GetInt(292188) <> 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows frm_Particulars modally and writes the name it leaves in AppSettings.SelectedName into
    ''' ExcelObj's active cell, unless a fixed column already holds that name somewhere in the
    ''' scanned rows.
    ''' </summary>
    Private Sub ImportParticulars()
        Try
            Dim rowIndex As Integer = AppHelpers.EnumLookup.GetInt(292192)
            Dim result As DialogResult = AppHelpers.DialogRunner.ShowDialog(New frm_Particulars())
            ' Whether to continue depends only on AppSettings.SelectedName after the dialog
            ' closes. An empty name ends the method with no sheet change.
            If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.SelectedName), "", AppHelpers.EnumLookup.GetInt(292196) <> 0) = 0 Then
                Exit Sub
            End If
            rowIndex = AppHelpers.EnumLookup.GetInt(292200)
            Do
                ' Both sides pass through TextNormalizer, and the sheet side first passes through
                ' NormalizeCode, so differences those steps remove do not prevent a match.
                If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(NormalizeCode(AppHelpers.StringConverter.ToText(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(rowIndex)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))))), AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.AppSettings.SelectedName)), AppHelpers.EnumLookup.GetInt(292204) <> 0) = 0 Then
                    ' Any match ends the method without writing. When the active cell already
                    ' shows the same text, a message box built from ManifestDataHolder strings
                    ' appears first; otherwise the method exits silently.
                    If AppHelpers.RangeEquality.AreEqual(AppHelpers.RangeContentReader.GetText(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj)), AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43469), AppHelpers.IndexFormatter.ToText(rowIndex)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))), AppHelpers.EnumLookup.GetInt(292208) <> 0) Then
                        Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(58822), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(292212), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(292216), MessageBoxIcon))
                    End If
                    ' This exit leaves AppSettings.SelectedName set; only the write path below
                    ' resets it.
                    Exit Sub
                End If
                rowIndex += AppHelpers.EnumLookup.GetInt(292220)
            Loop While rowIndex <= AppHelpers.EnumLookup.GetInt(292224)
            ' Reached only when no row in the scanned range matched the selected name.
            If AppHelpers.EnabledFlagReader.GetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj))) Then
                AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.EnumLookup.GetInt(292228) <> 0)
            End If
            ' The selected name is written as the active cell's value, at whatever position the
            ' user left the cursor.
            AppHelpers.RangeWriter.SetCellValue(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), AppHelpers.AppSettings.SelectedName)
            ' Resetting the shared name after the write means a later call whose dialog leaves it
            ' empty stops at the check above.
            AppHelpers.AppSettings.SelectedName = ""
        Catch ex As Exception
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the active cell's address text, finds the first slice that IsNumericCell accepts, and
    ''' stores in PageCount the integer made from a substring starting there. If no slice in the
    ''' scanned range is accepted, PageCount keeps its previous value.
    ''' </summary>
    Public Sub setCellStateCode()
        Try
            Dim activeCell As OWC11.Range = AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj)
            Dim address As String
            Dim position As Integer
            Dim rowAbsolute As Object = AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
            Dim columnAbsolute As Object = AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
            Dim referenceStyle As Integer = AppHelpers.EnumLookup.GetInt(292232)
            Dim external As Object = AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
            Dim relativeTo As Object = AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
            ' The Missing arguments leave those optional address settings at the control's
            ' defaults; only the reference style is given, taken from a lookup.
            address = AppHelpers.RangeAddressReader.GetAddress(activeCell, rowAbsolute, columnAbsolute, CType(referenceStyle, OWC11.XlReferenceStyle), external, relativeTo)
            position = AppHelpers.EnumLookup.GetInt(292236)
            ' lastPosition stops a looked-up number of characters short of the address length, so
            ' the final characters are never tested as a starting slice.
            Dim lastPosition As Integer = AppHelpers.CountChecker.Length(address) - AppHelpers.EnumLookup.GetInt(292240)
            For position = AppHelpers.EnumLookup.GetInt(292244) To lastPosition Step AppHelpers.EnumLookup.GetInt(292252)
                ' Each candidate is a slice of looked-up length starting at position, converted to
                ' text before it is tested.
                Dim candidate As String = AppHelpers.StringConverter.ToText(AppHelpers.SubstringExtractor.Mid(address, position, AppHelpers.EnumLookup.GetInt(292248)))
                If IsNumericCell(candidate) Then
                    ' The substring length is the full address length minus position, measured
                    ' from the first accepted slice.
                    Dim rowText As String = AppHelpers.SubstringExtractor.Mid(address, position, AppHelpers.CountChecker.Length(address) - position)
                    ' CodeConverter.ToInt turns that substring into the stored value. If it
                    ' throws, the catch below runs and PageCount stays unchanged.
                    PageCount = AppHelpers.CodeConverter.ToInt(rowText)
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when IntConverter.ToInteger accepts the value and False when it throws. The
    ''' False path goes through the logger, so scanning an address records one logged exception for
    ''' every character that is rejected.
    ''' </summary>
    Private Function IsNumericCell(ByVal value As Object) As Boolean
        Dim result As Boolean
        Try
            ' The parsed number is discarded; only whether ToInteger throws decides the result.
            Dim parsed As Integer = AppHelpers.IntConverter.ToInteger(value)
            result = AppHelpers.EnumLookup.GetInt(292256) <> 0
        Catch ex As Exception
            AppHelpers.ErrorLogger.LogException(ex)
            result = AppHelpers.EnumLookup.GetInt(292260) <> 0
            AppHelpers.ErrorHandler.Recover()
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Only re-runs LayoutFormLabels.
    ''' </summary>
    Private Sub OnReportRefresh(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LayoutFormLabels()
    End Sub

    ''' <summary>
    ''' Handles each of three controls that reports focus. If its active cell is in a listed column
    ''' or row, the sheet flag is set (when it currently reads false), then the method pauses and
    ''' writes an event log entry. Elsewhere, the flag is set to a different looked-up value. The
    ''' three checks are independent, so each focused control is handled in turn. sender is never
    ''' read.
    ''' </summary>
    Private Sub HandleKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Try
            ' One key code, and one key in one column of ExcelObj, return here before any sheet's
            ' protection is touched. Without key arguments neither check applies.
            If e IsNot Nothing AndAlso CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)) = AppHelpers.EnumLookup.GetInt(292264) Then
                Exit Sub
            End If
            If e IsNot Nothing AndAlso (AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj)) = AppHelpers.EnumLookup.GetInt(292268) And CInt(AppHelpers.KeyCodeReader.GetKeyCode(e)) = AppHelpers.EnumLookup.GetInt(292272)) Then
                Exit Sub
            End If
            If AppHelpers.ControlFocusChecker.IsFocused(Excel_AI) Then
                ' For Excel_AI, three looked-up columns and one looked-up row lead to the first
                ' branch.
                If AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(Excel_AI)) = AppHelpers.EnumLookup.GetInt(292276) Or AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(Excel_AI)) = AppHelpers.EnumLookup.GetInt(292280) Or AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(Excel_AI)) = AppHelpers.EnumLookup.GetInt(292284) Or AppHelpers.RangeRowInfoReader.GetRow(AppHelpers.ActiveRangeGetter.GetActiveCell(Excel_AI)) = AppHelpers.EnumLookup.GetInt(292288) Then
                    If Not AppHelpers.EnabledFlagReader.GetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(Excel_AI))) Then
                        AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(Excel_AI)), AppHelpers.EnumLookup.GetInt(292292) <> 0)
                    End If
                    ' The wait and the log entry run whenever the cell is in a listed column or
                    ' row, whether or not the flag had to be set.
                    AppHelpers.ThreadSleepHelper.Wait(AppHelpers.EnumLookup.GetInt(292296))
                    AppHelpers.EventLog.Write(AppHelpers.ManifestDataHolder.GetString2(58770))
                Else
                    ' Any other position writes the flag unconditionally, without first reading
                    ' its current state.
                    AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(Excel_AI)), AppHelpers.EnumLookup.GetInt(292300) <> 0)
                End If
            End If
            If AppHelpers.ControlFocusChecker.IsFocused(ExcelObj) Then
                ' ExcelObj's list is longer: six looked-up columns plus one looked-up row.
                If AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj)) = AppHelpers.EnumLookup.GetInt(292304) Or AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj)) = AppHelpers.EnumLookup.GetInt(292308) Or AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj)) = AppHelpers.EnumLookup.GetInt(292312) Or AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj)) = AppHelpers.EnumLookup.GetInt(292316) Or AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj)) = AppHelpers.EnumLookup.GetInt(292320) Or AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj)) = AppHelpers.EnumLookup.GetInt(292324) Or AppHelpers.RangeRowInfoReader.GetRow(AppHelpers.ActiveRangeGetter.GetActiveCell(ExcelObj)) = AppHelpers.EnumLookup.GetInt(292328) Then
                    If Not AppHelpers.EnabledFlagReader.GetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj))) Then
                        AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.EnumLookup.GetInt(292332) <> 0)
                    End If
                    AppHelpers.ThreadSleepHelper.Wait(AppHelpers.EnumLookup.GetInt(292336))
                    AppHelpers.EventLog.Write(AppHelpers.ManifestDataHolder.GetString2(58770))
                Else
                    AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.EnumLookup.GetInt(292340) <> 0)
                End If
            End If
            If AppHelpers.ControlFocusChecker.IsFocused(AxSpreadsheet1) Then
                ' AxSpreadsheet1 checks four looked-up columns and no row.
                If AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = AppHelpers.EnumLookup.GetInt(292344) Or AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = AppHelpers.EnumLookup.GetInt(292348) Or AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = AppHelpers.EnumLookup.GetInt(292352) Or AppHelpers.RangeColumnInfoReader.GetColumn(AppHelpers.ActiveRangeGetter.GetActiveCell(AxSpreadsheet1)) = AppHelpers.EnumLookup.GetInt(292356) Then
                    If Not AppHelpers.EnabledFlagReader.GetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1))) Then
                        AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1)), AppHelpers.EnumLookup.GetInt(292360) <> 0)
                    End If
                    AppHelpers.ThreadSleepHelper.Wait(AppHelpers.EnumLookup.GetInt(292364))
                    AppHelpers.EventLog.Write(AppHelpers.ManifestDataHolder.GetString2(58770))
                Else
                    AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1)), AppHelpers.EnumLookup.GetInt(292368) <> 0)
                End If
            End If
        Catch ex As Exception
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try
    End Sub

    ''' <summary>
    ''' Mouse events reach the same focus-based logic with Nothing as the key arguments, so the
    ''' early key exits in HandleKeyPress never apply.
    ''' </summary>
    Private Sub HandleMouseAsKey(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        HandleKeyPress(AppHelpers.ValueUnwrapper.GetObject(sender), Nothing)
    End Sub

    ''' <summary>
    ''' Same forwarding as the other mouse handler; the button and position in e are not used.
    ''' </summary>
    Private Sub HandleMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        HandleKeyPress(AppHelpers.ValueUnwrapper.GetObject(sender), Nothing)
    End Sub

    ''' <summary>
    ''' Saves ExcelObj, first writing its sheet flag from a lookup when EnabledFlagReader reports
    ''' the flag set.
    ''' </summary>
    Private Sub OnSaveRequested(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If AppHelpers.EnabledFlagReader.GetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj))) Then
            AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj)), AppHelpers.EnumLookup.GetInt(292372) <> 0)
        End If
        AppHelpers.SpreadsheetActionRunner.Save(ExcelObj)
    End Sub

    Private Sub OnFormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Disposes the form from its own closing handler, with the disposing argument taken from a
        ' lookup.
        Me.Dispose(AppHelpers.EnumLookup.GetInt(292376) <> 0)
    End Sub

    ''' <summary>
    ''' Handles every command from AxSpreadsheet1 without checking e.command, and rewrites the cells
    ''' of one fixed row. Cells holding a fixed string are emptied; other non-empty cells are
    ''' reformatted through ParseAmount and NumberFormatter. WriteAssetRows runs afterward even when
    ''' an exception cut the pass short.
    ''' </summary>
    Private Sub WriteCellValues(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_CommandExecuteEvent) Handles AxSpreadsheet1.CommandExecute
        Try
            If AppHelpers.EnabledFlagReader.GetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1))) Then
                AppHelpers.SheetProtectionToggler.SetSheetFlag(AppHelpers.ComObjectAccess.GetSheet(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1)), AppHelpers.EnumLookup.GetInt(292380) <> 0)
            End If
            Dim loopIndex As Integer
            ' cellIndex picks the column and loopIndex counts passes. They advance separately, so
            ' the total number of passes is fixed while the columns reached can vary.
            Dim cellIndex As Integer = AppHelpers.EnumLookup.GetInt(292384)
            loopIndex = AppHelpers.EnumLookup.GetInt(292388)
            Do
                ' The reference joins a column letter, made from cellIndex through
                ' ColumnIndexConverter and ColumnLetterConverter, with a fixed row string, so only
                ' that one row is ever visited.
                If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.Convert(cellIndex)), AppHelpers.ManifestDataHolder.GetString2(12221)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), "", AppHelpers.EnumLookup.GetInt(292392) <> 0) <> 0 Then
                    If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.Convert(cellIndex)), AppHelpers.ManifestDataHolder.GetString2(12221)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))), AppHelpers.ManifestDataHolder.GetString2(6934), AppHelpers.EnumLookup.GetInt(292396) <> 0) = 0 Then
                        ' cellIndex does not advance here, so the next pass re-reads the same, now
                        ' empty, cell and moves on through the empty-cell branch; each blanked
                        ' cell uses two passes of the count.
                        AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.Convert(cellIndex)), AppHelpers.ManifestDataHolder.GetString2(12221)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value), "")
                    Else
                        Dim amount As Double
                        ' Same two-way choice on ColumnCount as in ProcessSpreadsheetRows, with
                        ' the same two format strings.
                        If ColumnCount = AppHelpers.EnumLookup.GetInt(292400) Or ColumnCount = AppHelpers.EnumLookup.GetInt(292404) Then
                            AppHelpers.NumberFormatSetter.SetNumberFormat(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.Convert(cellIndex)), AppHelpers.ManifestDataHolder.GetString2(12221)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ManifestDataHolder.GetString2(58269))
                            Dim targetCell As OWC11.Range = AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.Convert(cellIndex)), AppHelpers.ManifestDataHolder.GetString2(12221)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                            ' Missing is passed as the optional index argument of the value write.
                            Dim targetIndex As Object = AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
                            amount = ParseAmount(AppHelpers.StringConverter.ToText(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.Convert(cellIndex)), AppHelpers.ManifestDataHolder.GetString2(12221)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))
                            ' The formatted text replaces the cell's value in place; format and
                            ' text both come from string 58269 in this branch.
                            AppHelpers.RangeWriter.SetCellValue(targetCell, targetIndex, AppHelpers.NumberFormatter.Format(amount, AppHelpers.ManifestDataHolder.GetString2(58269)))
                        Else
                            AppHelpers.NumberFormatSetter.SetNumberFormat(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.Convert(cellIndex)), AppHelpers.ManifestDataHolder.GetString2(12221)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ManifestDataHolder.GetString2(58274))
                            Dim targetCell As OWC11.Range = AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.Convert(cellIndex)), AppHelpers.ManifestDataHolder.GetString2(12221)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))
                            Dim targetIndex As Object = AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)
                            amount = ParseAmount(AppHelpers.StringConverter.ToText(AppHelpers.RangeValueReader.GetValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(AxSpreadsheet1), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ColumnLetterConverter.ToLetter(AppHelpers.ColumnIndexConverter.Convert(cellIndex)), AppHelpers.ManifestDataHolder.GetString2(12221)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value)), AppHelpers.ValueUnwrapper.GetObject(System.Reflection.Missing.Value))))
                            ' Same write with string 58274; keep this branch in step with the one
                            ' above.
                            AppHelpers.RangeWriter.SetCellValue(targetCell, targetIndex, AppHelpers.NumberFormatter.Format(amount, AppHelpers.ManifestDataHolder.GetString2(58274)))
                        End If
                        ' Both the rewrite branch and the empty-cell branch advance cellIndex by
                        ' the same looked-up step.
                        cellIndex += AppHelpers.EnumLookup.GetInt(292408)
                    End If
                Else
                    cellIndex += AppHelpers.EnumLookup.GetInt(292408)
                End If
                loopIndex += AppHelpers.EnumLookup.GetInt(292412)
            Loop While loopIndex <= AppHelpers.EnumLookup.GetInt(292416)
        Catch ex As Exception
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try
        ' Outside the Try, so it runs after a complete pass and after one stopped by an exception
        ' alike; an exception raised by WriteAssetRows itself is not caught here.
        WriteAssetRows(AppHelpers.EnumLookup.GetInt(292420))
    End Sub

    ''' <summary>
    ''' For AxSpreadsheet1, every finished edit in any column has its committed value replaced by
    ''' ParseAmount's result as a boxed Double, whereas ExcelObj's handler checks the column first.
    ''' No recalculation or label refresh follows here.
    ''' </summary>
    Private Sub StoreEditedValue(ByVal sender As Object, ByVal e As AxOWC11.ISpreadsheetEventSink_EndEditEvent) Handles AxSpreadsheet1.EndEdit
        Try
            Dim amount As Double
            If ColumnCount = AppHelpers.EnumLookup.GetInt(292424) Or ColumnCount = AppHelpers.EnumLookup.GetInt(292428) Then
                ' Writing through this wrapper replaces the committed value. If ParseAmount
                ' throws, the catch leaves the typed value in place.
                Dim finalValue As OWC11.ByRef = e.finalValue
                amount = ParseAmount(AppHelpers.StringConverter.ToText(AppHelpers.EditValueCopier.GetValue(e.finalValue)))
                AppHelpers.ByRefSetter.SetValue(finalValue, AppHelpers.DoubleBoxer.Box(amount))
            Else
                Dim finalValue As OWC11.ByRef = e.finalValue
                amount = ParseAmount(AppHelpers.StringConverter.ToText(AppHelpers.EditValueCopier.GetValue(e.finalValue)))
                AppHelpers.ByRefSetter.SetValue(finalValue, AppHelpers.DoubleBoxer.Box(amount))
            End If
        Catch ex As Exception
            AppHelpers.ErrorLogger.LogException(ex)
            AppHelpers.ErrorHandler.Recover()
        End Try
        ' Runs whether or not parsing succeeded, after the Try has finished.
        WriteAssetRows(AppHelpers.EnumLookup.GetInt(292432))
    End Sub
#End Region

End Class
