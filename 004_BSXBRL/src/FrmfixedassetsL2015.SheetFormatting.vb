' Styles two spreadsheet views on the form, the sheet behind ExcelObj and the one behind
' AxSpreadsheet1, in one pass run by FormatReportSheets. Every literal it uses (row and column
' numbers, sizes, flags, font names, colors, range addresses, member names) is fetched at run time
' from App.ManifestKeyHolder and App.ManifestDataHolder by numeric key. Every sheet, range and
' font is reached through small App helper objects rather than direct OWC11 calls. The stages run
' in a fixed order: sheet flag, whole-sheet font, row values scaled by _depreciationTotal, column
' wrap and width, view toggles, named-range fonts, control placement, then a per-column loop that
' merges, fills, borders and writes text. Failures in the font stage or the final loop are
' swallowed locally, a failure anywhere between them skips everything after it, and only the first
' sheet-flag step can throw to the caller.
Imports System.Runtime.InteropServices.Marshal
Imports OWC11

Imports System.Net.Mail
Imports DevExpress.XtraSpreadsheet.Commands
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.XtraRichEdit.Commands
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraSpreadsheet.Menu

Imports System.Security.Cryptography


Partial Public Class FrmfixedassetsL2015
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no arguments and returns nothing. It reads the form fields ExcelObj, AxSpreadsheet1
    ''' and _depreciationTotal and changes both sheets in place. Each step fetches the worksheet
    ''' again through App.SheetAccessor.GetWorksheet instead of keeping it in a local.
    ''' </summary>
    Private Sub FormatReportSheets()
        ' The sheet flag is changed only when App.EnabledFlagReader reports the ExcelObj sheet as
        ' enabled; otherwise the sheet keeps its current flag. This runs before any formatting and
        ' outside every Try, so an exception here reaches the caller.
        If App.EnabledFlagReader.IsEnabled(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj))) Then
            ' The Boolean comes from a stored integer compared against zero. Every flag in this
            ' method follows that pattern: any nonzero value means True.
            App.SheetProtectionToggler.SetSheetFlag(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(51412) <> 0)

        End If


        ' Outer guard. An exception after this point is swallowed by the final Catch, so every
        ' step after the failing one is silently skipped and the method still returns normally.
        Try
            ' Inner guard for the whole-sheet font stage only. If setting size or color fails on
            ' either sheet, execution moves on to the row values instead of dropping out through
            ' the outer Catch.
            Try
                ' Size and color are applied to the Cells collection of each sheet before any
                ' range-specific styling. Later per-range font calls therefore override these
                ' defaults rather than being overridden by them.
                App.RangeFontSizeSetter.SetSize(App.FontAccessor.GetFont(App.SheetCellsGetter.GetCells(App.SheetAccessor.GetWorksheet(ExcelObj))), App.ManifestKeyHolder.GetConstant(51416))
                App.FontColorSetter.SetColor(App.FontAccessor.GetFont(App.SheetCellsGetter.GetCells(App.SheetAccessor.GetWorksheet(ExcelObj))), App.ManifestDataHolder.GetString2(69202))

                ' The AxSpreadsheet1 sheet gets its own size key (51424) but the same color string
                ' (69202) as ExcelObj.
                App.RangeFontSizeSetter.SetSize(App.FontAccessor.GetFont(App.SheetCellsGetter.GetCells(App.SheetAccessor.GetWorksheet(AxSpreadsheet1))), App.ManifestKeyHolder.GetConstant(51424))
                App.FontColorSetter.SetColor(App.FontAccessor.GetFont(App.SheetCellsGetter.GetCells(App.SheetAccessor.GetWorksheet(AxSpreadsheet1))), App.ManifestDataHolder.GetString2(69202))

            Catch ex As Exception
            End Try


            ' Fetches one row of the ExcelObj sheet through the Rows collection's item accessor,
            ' using a stored row number. Type.Missing fills the unused second index.
            Dim totalRow As Object = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetRows(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(51432), Type.Missing)
            ' Key 43724 names the member assigned on the row. The same key is reused for every row
            ' assignment in this method, so they all set the same member.
            Dim totalMember As String = App.ManifestDataHolder.GetString2(43724)
            ' VB declares arrays by upper bound, so subtracting one makes the length equal the
            ' stored count. For example, a count of 1 gives Object(0), a single slot.
            Dim totalArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(51436) - 1) {}
            ' The written value is a stored constant times _depreciationTotal: a constant of 2 and
            ' a total of 7.5 give 15. The slot index from key 51440 must be below the array
            ' length, or the assignment throws and the outer Catch skips the rest.
            totalArgs(App.ManifestKeyHolder.GetInt(51440)) = App.ManifestKeyHolder.GetConstant(51444) * _depreciationTotal
            ' Passes the row, member name and argument array to App.LateComplexSetter. The two
            ' trailing Boolean flags come from stored integers compared against zero.
            App.LateComplexSetter.InvokeMember(totalRow, Nothing, totalMember, totalArgs, Nothing, Nothing, App.ManifestKeyHolder.GetInt(51452) <> 0, App.ManifestKeyHolder.GetInt(51456) <> 0)

            ' Same assignment as the block above, for a second stored row. It has its own
            ' multiplier key but the same _depreciationTotal factor.
            Dim tagRow As Object = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetRows(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(51460), Type.Missing)
            Dim tagMember As String = App.ManifestDataHolder.GetString2(43724)
            Dim tagArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(51464) - 1) {}
            tagArgs(App.ManifestKeyHolder.GetInt(51468)) = App.ManifestKeyHolder.GetConstant(51472) * _depreciationTotal
            App.LateComplexSetter.InvokeMember(tagRow, Nothing, tagMember, tagArgs, Nothing, Nothing, App.ManifestKeyHolder.GetInt(51480) <> 0, App.ManifestKeyHolder.GetInt(51484) <> 0)

            ' VB evaluates a For loop's start, end and step once on entry, so three stored values
            ' fix the iteration range. In the first two branches q is used as a column offset; in
            ' the last branch it is a row number.
            For q As Integer = App.ManifestKeyHolder.GetInt(51488) To App.ManifestKeyHolder.GetInt(51596) Step App.ManifestKeyHolder.GetInt(51592)
                ' The first branch applies only when App.StringComparer, given
                ' App.AppSettings.ProviderName, a stored string and a stored flag, returns the
                ' stored result value, and q equals one of two stored positions. VB's And and Or
                ' do not short-circuit, so the string comparison runs on every pass.
                If (App.StringComparer.CompareString(App.AppSettings.ProviderName, App.ManifestDataHolder.GetString2(42057), App.ManifestKeyHolder.GetInt(51492) <> 0) = App.ManifestKeyHolder.GetInt(51496) And (q = App.ManifestKeyHolder.GetInt(51500) Or q = App.ManifestKeyHolder.GetInt(51504))) Then
                    ' The cell address joins a column letter and a stored row number as text. The
                    ' column index is a base key plus q, converted by App.ColumnIndexConverter and
                    ' App.ColumnLetterConverter, so a base of 2 with q of 3 selects column index
                    ' 5. Wrap text is then set from a stored flag.
                    App.RangeWrapAction.SetWrapText(App.ComObjectPassThrough.Track(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51508) + q)), App.IndexFormatter.ToText(App.ManifestKeyHolder.GetInt(51512))), Type.Missing)), App.ManifestKeyHolder.GetInt(51516) <> 0)
                    ' The width is a stored constant. The range is rebuilt rather than reused, so
                    ' the base and row keys here must match those on the line above, or the width
                    ' lands on a different cell.
                    App.RangeColumnWidthSetter.SetWidth(App.ComObjectPassThrough.Track(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51520) + q)), App.IndexFormatter.ToText(App.ManifestKeyHolder.GetInt(51524))), Type.Missing)), App.ManifestKeyHolder.GetConstant(51528))
                ElseIf q = App.ManifestKeyHolder.GetInt(51536) Then
                    ' Handles one further stored position of q whatever the provider is, with its
                    ' own base, row, flag and width keys.
                    App.RangeWrapAction.SetWrapText(App.ComObjectPassThrough.Track(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51540) + q)), App.IndexFormatter.ToText(App.ManifestKeyHolder.GetInt(51544))), Type.Missing)), App.ManifestKeyHolder.GetInt(51548) <> 0)
                    App.RangeColumnWidthSetter.SetWidth(App.ComObjectPassThrough.Track(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder.BuildFilter(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51552) + q)), App.IndexFormatter.ToText(App.ManifestKeyHolder.GetInt(51556))), Type.Missing)), App.ManifestKeyHolder.GetConstant(51560))
                Else
                    ' Every other q becomes a row number of ExcelObj and gets the same scaled
                    ' assignment as the rows above. This includes the two provider positions when
                    ' the provider check fails.
                    Dim headerRow As Object = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetRows(App.SheetAccessor.GetWorksheet(ExcelObj)), q, Type.Missing)
                    Dim headerMember As String = App.ManifestDataHolder.GetString2(43724)
                    Dim headerArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(51568) - 1) {}
                    headerArgs(App.ManifestKeyHolder.GetInt(51572)) = App.ManifestKeyHolder.GetConstant(51576) * _depreciationTotal
                    App.LateComplexSetter.InvokeMember(headerRow, Nothing, headerMember, headerArgs, Nothing, Nothing, App.ManifestKeyHolder.GetInt(51584) <> 0, App.ManifestKeyHolder.GetInt(51588) <> 0)
                End If

            Next

            ' Repeats the row assignment over a stored run of rows on the AxSpreadsheet1 sheet. As
            ' before, the bounds are fixed at loop entry.
            For j As Integer = App.ManifestKeyHolder.GetInt(51600) To App.ManifestKeyHolder.GetInt(51632) Step App.ManifestKeyHolder.GetInt(51628)
                Dim periodRow As Object = App.ComInvoker.GetItem(App.WorksheetRangeReader.GetRows(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), j, Type.Missing)
                Dim periodMember As String = App.ManifestDataHolder.GetString2(43724)
                Dim periodArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(51604) - 1) {}
                ' Uses its own multiplier key, so rows on the two sheets can scale differently
                ' from the same _depreciationTotal.
                periodArgs(App.ManifestKeyHolder.GetInt(51608)) = App.ManifestKeyHolder.GetConstant(51612) * _depreciationTotal
                App.LateComplexSetter.InvokeMember(periodRow, Nothing, periodMember, periodArgs, Nothing, Nothing, App.ManifestKeyHolder.GetInt(51620) <> 0, App.ManifestKeyHolder.GetInt(51624) <> 0)
            Next

            ' Selects the ExcelObj range whose address is stored under key 43747. Nothing later in
            ' this method reads the selection.
            App.ComRangeSelector.SelectRange(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.ManifestDataHolder.GetString2(43747), Type.Missing))

            ' Three view settings of the ExcelObj sheet are switched by stored integers, with
            ' nonzero meaning on, through App.GridlinesToggle, App.HeadersToggle and
            ' App.FreezePaneToggle.
            App.GridlinesToggle.SetDisplay(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(51636) <> 0)
            App.HeadersToggle.SetDisplay(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(51640) <> 0)
            App.FreezePaneToggle.SetFrozen(App.ComObjectAccess.GetSheet(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(51644) <> 0)

            ' Two ranges at stored addresses get the font name stored under key 43797.
            Dim titleFont As OWC11.Font = App.FontAccessor.GetFont(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.ManifestDataHolder.GetString2(69213), Type.Missing))
            ' g is declared As Object and reused as a scratch holder for names and colors through
            ' the rest of the method; each use overwrites it.
            Dim g As Object = App.ManifestDataHolder.GetString2(43797)
            App.FontApplier.ApplyName(titleFont, g)
            Dim subtitleFont As OWC11.Font = App.FontAccessor.GetFont(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.ManifestDataHolder.GetString2(69226), Type.Missing))
            g = App.ManifestDataHolder.GetString2(43797)
            App.FontApplier.ApplyName(subtitleFont, g)

            ' For four stored rows of AxSpreadsheet1, App.MemberInvoker2 reads a member named by
            ' key 69239 with an empty argument array. The returned object then has member 69248
            ' set to the same string 43797 used for the two ranges above.
            Dim firstColumnFont As Object = App.MemberInvoker2.InvokeSheetMember(App.ComInvoker.GetItem(App.WorksheetRangeReader.GetRows(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.ManifestKeyHolder.GetInt(51648), Type.Missing), Nothing, App.ManifestDataHolder.GetString2(69239), New Object(App.ManifestKeyHolder.GetInt(51652) - 1) {}, Nothing, Nothing, Nothing)
            Dim firstColumnMember As String = App.ManifestDataHolder.GetString2(69248)
            ' Same upper-bound convention: the stored count sets the array length, and the index
            ' on the next line must fall inside it.
            Dim firstColumnArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(51656) - 1) {}
            firstColumnArgs(App.ManifestKeyHolder.GetInt(51660)) = App.ManifestDataHolder.GetString2(43797)
            App.LateComplexSetter.InvokeMember(firstColumnFont, Nothing, firstColumnMember, firstColumnArgs, Nothing, Nothing, App.ManifestKeyHolder.GetInt(51664) <> 0, App.ManifestKeyHolder.GetInt(51668) <> 0)

            ' Identical to the previous block except for its row and array keys, so only the row
            ' number decides which line is styled.
            Dim secondColumnFont As Object = App.MemberInvoker2.InvokeSheetMember(App.ComInvoker.GetItem(App.WorksheetRangeReader.GetRows(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.ManifestKeyHolder.GetInt(51672), Type.Missing), Nothing, App.ManifestDataHolder.GetString2(69239), New Object(App.ManifestKeyHolder.GetInt(51676) - 1) {}, Nothing, Nothing, Nothing)
            Dim secondColumnMember As String = App.ManifestDataHolder.GetString2(69248)
            Dim secondColumnArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(51680) - 1) {}
            secondColumnArgs(App.ManifestKeyHolder.GetInt(51684)) = App.ManifestDataHolder.GetString2(43797)
            App.LateComplexSetter.InvokeMember(secondColumnFont, Nothing, secondColumnMember, secondColumnArgs, Nothing, Nothing, App.ManifestKeyHolder.GetInt(51688) <> 0, App.ManifestKeyHolder.GetInt(51692) <> 0)

            Dim thirdColumnFont As Object = App.MemberInvoker2.InvokeSheetMember(App.ComInvoker.GetItem(App.WorksheetRangeReader.GetRows(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.ManifestKeyHolder.GetInt(51696), Type.Missing), Nothing, App.ManifestDataHolder.GetString2(69239), New Object(App.ManifestKeyHolder.GetInt(51700) - 1) {}, Nothing, Nothing, Nothing)
            Dim thirdColumnMember As String = App.ManifestDataHolder.GetString2(69248)
            Dim thirdColumnArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(51704) - 1) {}
            thirdColumnArgs(App.ManifestKeyHolder.GetInt(51708)) = App.ManifestDataHolder.GetString2(43797)
            App.LateComplexSetter.InvokeMember(thirdColumnFont, Nothing, thirdColumnMember, thirdColumnArgs, Nothing, Nothing, App.ManifestKeyHolder.GetInt(51712) <> 0, App.ManifestKeyHolder.GetInt(51716) <> 0)

            Dim fourthColumnFont As Object = App.MemberInvoker2.InvokeSheetMember(App.ComInvoker.GetItem(App.WorksheetRangeReader.GetRows(App.SheetAccessor.GetWorksheet(AxSpreadsheet1)), App.ManifestKeyHolder.GetInt(51720), Type.Missing), Nothing, App.ManifestDataHolder.GetString2(69239), New Object(App.ManifestKeyHolder.GetInt(51724) - 1) {}, Nothing, Nothing, Nothing)
            Dim fourthColumnMember As String = App.ManifestDataHolder.GetString2(69248)
            Dim fourthColumnArgs As Object() = New Object(App.ManifestKeyHolder.GetInt(51728) - 1) {}
            fourthColumnArgs(App.ManifestKeyHolder.GetInt(51732)) = App.ManifestDataHolder.GetString2(43797)
            App.LateComplexSetter.InvokeMember(fourthColumnFont, Nothing, fourthColumnMember, fourthColumnArgs, Nothing, Nothing, App.ManifestKeyHolder.GetInt(51736) <> 0, App.ManifestKeyHolder.GetInt(51740) <> 0)


            ' Moves the AxSpreadsheet1 control to a point built from two stored coordinates. This
            ' changes the form layout, not the sheet content.
            App.LocationSetter.SetLocation(AxSpreadsheet1, New System.Drawing.Point(App.ManifestKeyHolder.GetInt(51744), App.ManifestKeyHolder.GetInt(51748)))


            ' Inner guard for the per-column loop. A failure on any iteration ends the loop at
            ' that point, and the method returns through this Catch instead of the outer one.
            Try
                ' The upper bound is the row count of the ExcelObj used range, read once at loop
                ' entry, yet i is used as a column number below. A used range of 12 rows lets i
                ' reach 12 unless the cap on the next check stops it sooner.
                For i As Integer = App.ManifestKeyHolder.GetInt(51752) To App.RangeItemCounter.ToInt(App.RangeRowsReader.GetRows(App.UsedRangeProvider.GetUsedRange(App.SheetAccessor.GetWorksheet(ExcelObj)))) Step App.ManifestKeyHolder.GetInt(52136)

                    ' Calls App.SessionState.ToStr on every pass with a stored string and two
                    ' stored integers; the return value is discarded.
                    App.SessionState.ToStr(App.ManifestDataHolder.GetString2(43812), App.ManifestKeyHolder.GetInt(51756), App.ManifestKeyHolder.GetInt(51760))


                    ' Hard cap: once i passes a stored limit the loop exits, so a large used range
                    ' cannot push formatting beyond that column.
                    If i > App.ManifestKeyHolder.GetInt(51764) Then Exit For
                    ' R is the cell at a stored row and column i of the Cells collection, wrapped
                    ' by App.ComObjectPassThrough.Track. Only its column number is used
                    ' afterwards, and every address in both branches is derived from it.
                    Dim R As OWC11.Range = App.ComObjectPassThrough.Track(CType(App.ComInvoker.GetItem(App.SheetCellsGetter.GetCells(App.SheetAccessor.GetWorksheet(ExcelObj)), App.ManifestKeyHolder.GetInt(51768), i), OWC11.Range))
                    ' One stored column value gets the header styling below, and any column other
                    ' than a second stored value gets the item styling. A column equal to only the
                    ' second value is skipped. This test runs first, so it wins if both values
                    ' coincide.
                    If App.RangeColumnInfoReader.GetColumn(R) = App.ManifestKeyHolder.GetInt(51772) Then

                        ' Each address joins four pieces: a start letter from a base plus the
                        ' column minus an offset, a stored separator, an end letter from a second
                        ' base plus the column, and a closing string. Bases 1 and 3 with offset 1
                        ' at column 4 give indices 4 and 7.
                        App.MergeCellsSetter.SetMergeCells(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder2.JoinParts(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51776) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(51780))), App.ManifestDataHolder.GetString2(44486), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51784) + App.RangeColumnInfoReader.GetColumn(R))), App.ManifestDataHolder.GetString2(44493)), Type.Missing), App.ManifestKeyHolder.GetInt(51788) <> 0)
                        ' The same span, rebuilt from the same key pattern, receives the stored
                        ' text under key 69259.
                        App.RangeWriter.SetCellValue(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder2.JoinParts(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51792) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(51796))), App.ManifestDataHolder.GetString2(44486), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51800) + App.RangeColumnInfoReader.GetColumn(R))), App.ManifestDataHolder.GetString2(44493)), Type.Missing), Type.Missing, App.ManifestDataHolder.GetString2(69259))

                        ' The fill comes from key 43757, the same string the item branch uses, so
                        ' header and item spans share a background.
                        Dim headerInterior As OWC11.Interior = App.InteriorGetter.GetInterior(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder2.JoinParts(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51804) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(51808))), App.ManifestDataHolder.GetString2(44486), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51812) + App.RangeColumnInfoReader.GetColumn(R))), App.ManifestDataHolder.GetString2(44493)), Type.Missing))
                        g = App.ManifestDataHolder.GetString2(43757)
                        App.InteriorStyleSetter.SetColor(headerInterior, g)

                        Dim headerFont As OWC11.Font = App.FontAccessor.GetFont(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder2.JoinParts(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51816) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(51820))), App.ManifestDataHolder.GetString2(44486), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51824) + App.RangeColumnInfoReader.GetColumn(R))), App.ManifestDataHolder.GetString2(44493)), Type.Missing))
                        g = App.ManifestDataHolder.GetString2(43772)
                        ' The font name key 43772 is also shared with the item branch.
                        App.FontApplier.ApplyName(headerFont, g)

                        ' The header size uses key 51840 while the item branch uses 52008, so the
                        ' two text sizes can be tuned separately.
                        App.RangeFontSizeSetter.SetSize(App.FontAccessor.GetFont(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder2.JoinParts(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51828) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(51832))), App.ManifestDataHolder.GetString2(44486), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51836) + App.RangeColumnInfoReader.GetColumn(R))), App.ManifestDataHolder.GetString2(44493)), Type.Missing)), App.ManifestKeyHolder.GetConstant(51840))

                        App.FontColorSetter.SetColor(App.FontAccessor.GetFont(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder2.JoinParts(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51848) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(51852))), App.ManifestDataHolder.GetString2(44486), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51856) + App.RangeColumnInfoReader.GetColumn(R))), App.ManifestDataHolder.GetString2(44493)), Type.Missing)), App.ManifestDataHolder.GetString2(25327))
                        ' Only the header branch sets a row height; item rows keep whatever height
                        ' earlier steps left them.
                        App.RowHeightSetter.SetRowHeight(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder2.JoinParts(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51860) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(51864))), App.ManifestDataHolder.GetString2(44486), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51868) + App.RangeColumnInfoReader.GetColumn(R))), App.ManifestDataHolder.GetString2(44493)), Type.Missing), App.ManifestKeyHolder.GetConstant(51872))

                        Dim headerBorders As OWC11.Borders = App.BordersProvider.GetBorders(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder2.JoinParts(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51880) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(51884))), App.ManifestDataHolder.GetString2(44486), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51888) + App.RangeColumnInfoReader.GetColumn(R))), App.ManifestDataHolder.GetString2(44493)), Type.Missing))
                        ' The border color is built from three stored integers by
                        ' App.ColorFactory4.FromRgb and applied to the span's Borders collection.
                        g = App.ColorFactory4.FromRgb(App.ManifestKeyHolder.GetInt(51892), App.ManifestKeyHolder.GetInt(51896), App.ManifestKeyHolder.GetInt(51900))
                        App.BorderColorSetter.SetColor(headerBorders, g)

                        ' Alignments come from stored integers cast to OWC11's XlVAlign and
                        ' XlHAlign enums. The item branch sets only the vertical one.
                        App.VerticalAlignSetter.SetVerticalAlignment(App.AlignmentProvider.GetAlignTarget(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder2.JoinParts(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51904) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(51908))), App.ManifestDataHolder.GetString2(44486), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51912) + App.RangeColumnInfoReader.GetColumn(R))), App.ManifestDataHolder.GetString2(44493)), Type.Missing)), CType(App.ManifestKeyHolder.GetInt(51916), OWC11.XlVAlign))
                        App.HorizontalAlignmentSetter.SetHorizontalAlignment(App.AlignmentProvider.GetAlignTarget(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder2.JoinParts(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51920) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(51924))), App.ManifestDataHolder.GetString2(44486), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51928) + App.RangeColumnInfoReader.GetColumn(R))), App.ManifestDataHolder.GetString2(44493)), Type.Missing)), CType(App.ManifestKeyHolder.GetInt(51932), OWC11.XlHAlign))
                    ElseIf App.RangeColumnInfoReader.GetColumn(R) <> App.ManifestKeyHolder.GetInt(51936) Then

                        ' Unlike the header span, the end letter here also subtracts an offset, so
                        ' the span can be narrower. Bases 1 and 3 with offsets 1 and 2 at column 4
                        ' give indices 4 and 5.
                        App.MergeCellsSetter.SetMergeCells(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder2.JoinParts(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51940) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(51944))), App.ManifestDataHolder.GetString2(44486), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51948) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(51952))), App.ManifestDataHolder.GetString2(44493)), Type.Missing), App.ManifestKeyHolder.GetInt(51956) <> 0)

                        ' Every item-branch address repeats the same two base and offset pairs.
                        ' Changing one pair means changing it on each line below, or merge, fill,
                        ' font, border and text will cover different cells.
                        Dim itemInterior As OWC11.Interior = App.InteriorGetter.GetInterior(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder2.JoinParts(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51960) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(51964))), App.ManifestDataHolder.GetString2(44486), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51968) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(51972))), App.ManifestDataHolder.GetString2(44493)), Type.Missing))
                        g = App.ManifestDataHolder.GetString2(43757)
                        App.InteriorStyleSetter.SetColor(itemInterior, g)

                        Dim itemFont As OWC11.Font = App.FontAccessor.GetFont(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder2.JoinParts(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51976) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(51980))), App.ManifestDataHolder.GetString2(44486), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51984) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(51988))), App.ManifestDataHolder.GetString2(44493)), Type.Missing))
                        g = App.ManifestDataHolder.GetString2(43772)
                        App.FontApplier.ApplyName(itemFont, g)

                        ' The item text size comes from its own key (52008), separate from the
                        ' header size.
                        App.RangeFontSizeSetter.SetSize(App.FontAccessor.GetFont(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder2.JoinParts(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(51992) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(51996))), App.ManifestDataHolder.GetString2(44486), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(52000) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(52004))), App.ManifestDataHolder.GetString2(44493)), Type.Missing)), App.ManifestKeyHolder.GetConstant(52008))

                        App.FontColorSetter.SetColor(App.FontAccessor.GetFont(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder2.JoinParts(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(52016) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(52020))), App.ManifestDataHolder.GetString2(44486), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(52024) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(52028))), App.ManifestDataHolder.GetString2(44493)), Type.Missing)), App.ManifestDataHolder.GetString2(25327))

                        Dim itemBorders As OWC11.Borders = App.BordersProvider.GetBorders(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder2.JoinParts(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(52032) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(52036))), App.ManifestDataHolder.GetString2(44486), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(52040) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(52044))), App.ManifestDataHolder.GetString2(44493)), Type.Missing))
                        ' The item border color uses its own three RGB keys, independent of the
                        ' header border.
                        g = App.ColorFactory4.FromRgb(App.ManifestKeyHolder.GetInt(52048), App.ManifestKeyHolder.GetInt(52052), App.ManifestKeyHolder.GetInt(52056))
                        App.BorderColorSetter.SetColor(itemBorders, g)

                        ' Only vertical alignment is set here; horizontal alignment keeps its
                        ' earlier state.
                        App.VerticalAlignSetter.SetVerticalAlignment(App.AlignmentProvider.GetAlignTarget(App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder2.JoinParts(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(52060) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(52064))), App.ManifestDataHolder.GetString2(44486), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(52068) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(52072))), App.ManifestDataHolder.GetString2(44493)), Type.Missing)), CType(App.ManifestKeyHolder.GetInt(52076), OWC11.XlVAlign))

                        ' The target range repeats the item-span address, so the text written
                        ' below covers the same cells that were merged and styled.
                        Dim itemRange As OWC11.Range = App.RangeAccessor.GetRange(App.SheetAccessor.GetWorksheet(ExcelObj), App.FilterBuilder2.JoinParts(App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(52080) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(52084))), App.ManifestDataHolder.GetString2(44486), App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(52088) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(52092))), App.ManifestDataHolder.GetString2(44493)), Type.Missing)
                        ' Five slots are filled: fixed text, a column letter, fixed text, another
                        ' column letter, fixed text. The length and each slot index come from
                        ' stored keys. An index outside the length throws, and the inner Catch
                        ' turns that into an early end of the loop.
                        Dim formulaParts As String() = New String(App.ManifestKeyHolder.GetInt(52096) - 1) {}
                        formulaParts(App.ManifestKeyHolder.GetInt(52100)) = App.ManifestDataHolder.GetString2(44498)
                        ' Each letter is derived from R's column with its own base and offset, so
                        ' the text refers to columns relative to the one being processed. A base
                        ' of 2 minus an offset of 1 at column 6 gives index 7.
                        formulaParts(App.ManifestKeyHolder.GetInt(52104)) = App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(52108) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(52112)))
                        formulaParts(App.ManifestKeyHolder.GetInt(52116)) = App.ManifestDataHolder.GetString2(44509)
                        formulaParts(App.ManifestKeyHolder.GetInt(52120)) = App.ColumnLetterConverter.ToLetter(App.ColumnIndexConverter.FromIndex(App.ManifestKeyHolder.GetInt(52124) + App.RangeColumnInfoReader.GetColumn(R) - App.ManifestKeyHolder.GetInt(52128)))
                        formulaParts(App.ManifestKeyHolder.GetInt(52132)) = App.ManifestDataHolder.GetString2(44514)
                        ' App.ArrayJoiner.JoinValues combines the parts and App.RangeValueWriter
                        ' writes the result to the span. Each piece's position comes from its
                        ' stored index key, so changing an index moves that piece within the
                        ' array.
                        App.RangeValueWriter.SetRangeValues(itemRange, App.ArrayJoiner.JoinValues(formulaParts))

                    End If
                Next
            Catch ex As Exception
            End Try

        Catch ex As Exception
        End Try

    End Sub


End Class
