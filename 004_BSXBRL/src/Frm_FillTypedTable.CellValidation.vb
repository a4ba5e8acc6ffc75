Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.VisualBasic.ApplicationServices
Imports DevExpress.Spreadsheet
Imports BSXBRL.LIB_Parameter
Imports RemoteClass
Imports BSXBRL.LIB_TextClass
Imports BSXBRL.LIB_InputCheck
Imports BSXBRL.LIB_MessageBoxForm
Imports BSXBRL.LIB_ExcelPositionKey
Imports BSXBRL.LIB_FormFormat
Imports System.Data.OleDb
Partial Public Class Frm_FillTypedTable
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the text just typed into one cell (column letter plus row number) against the
    ''' rule for that column's type, then colours the cell's font. Every rejection shows a
    ''' warning, recolours the cell, selects and activates it, and returns at once, so later
    ''' checks and the colour step never run for that cell. The result of every Return comes
    ''' from EnumLookup, not a literal. If anything throws, the outer Catch swallows it and the
    ''' function falls off its end, so the caller gets False, the default for Boolean.
    ''' </summary>
    Private Function ValidateAndFillCells(ByVal value As String, ByVal column As String, ByVal row As Integer) As Boolean
        ' Everything from here to the final Return sits inside one Try, so a failure in any sheet
        ' read, lookup or helper call ends the whole check. Effects that already happened stay in
        ' place: a font already recoloured, a cell already rewritten or a warning already shown is
        ' not undone when the Catch takes over. Any step added here that must not be left
        ' half-done belongs after the reads that can throw.
        Try
            ' count exists only for the repeat scan below and starts over on every call.
            Dim count As Integer
            ' colorValue is an Object because the colour step passes either a FromRgb result
            ' or a string from ManifestDataHolder to the same SetColor call.
            Dim colorValue As Object

            ' The repeat scan runs only for one fixed column, and only when _reportType is
            ' tested against four keys. Each key is normalized with NormalizeKey, while
            ' _reportType goes through Normalize, so both sides must reduce to the same form
            ' for a match to count. And is not short-circuiting, so all five comparisons run
            ' every time.
            If AppHelpers.StringComparer.CompareString(column, AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.EnumLookup.GetInt(110260) <> 0) = AppHelpers.EnumLookup.GetInt(110264) And AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_reportType)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(129218)), AppHelpers.EnumLookup.GetInt(110268) <> 0) <> AppHelpers.EnumLookup.GetInt(110272) _
                And AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_reportType)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(129339)), AppHelpers.EnumLookup.GetInt(110276) <> 0) <> AppHelpers.EnumLookup.GetInt(110280) _
                And AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_reportType)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(127420)), AppHelpers.EnumLookup.GetInt(110284) <> 0) <> AppHelpers.EnumLookup.GetInt(110288) _
                And AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(_reportType)), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(127582)), AppHelpers.EnumLookup.GetInt(110292) <> 0) <> AppHelpers.EnumLookup.GetInt(110296) Then
                ' The starting value comes from a lookup, not a literal, and the threshold test
                ' further down compares against another lookup. So the number of matches needed
                ' for a warning depends on both values and the increment. For instance, if the
                ' start, step and threshold lookups gave 0, 1 and 2, the first matching row would
                ' take count to 1 and only be recoloured, and the second would take it to 2 and
                ' raise the warning.
                count = AppHelpers.EnumLookup.GetInt(110300)
                ' The scan happens only when the header text of that column, read from a fixed
                ' row, contains a given marker.
                If AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(110304))), System.Reflection.Missing.Value)))), AppHelpers.ManifestDataHolder.GetString2(129444)) Then
                    ' The loop runs from a fixed first row up to and including the edited row.
                    ' The edited cell already holds the new text, so it can match itself. Rows
                    ' below the edited row are never looked at.
                    For index As Integer = AppHelpers.EnumLookup.GetInt(110308) To row Step AppHelpers.EnumLookup.GetInt(110360)
                        ' A row counts as a repeat when the comparison returns 0. Case
                        ' sensitivity depends on the third argument, which comes from a
                        ' lookup.
                        If AppHelpers.StringComparer.CompareString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(index)), System.Reflection.Missing.Value)))), value, AppHelpers.EnumLookup.GetInt(110312) <> 0) = 0 Then
                            ' Only rows whose text compares equal to value move count on. Rows
                            ' that do not match leave it untouched, so gaps between repeats make
                            ' no difference. count is never reset inside the loop, so the
                            ' threshold is reached by the total number of matches seen so far,
                            ' counting down from the first scanned row.
                            count = count + AppHelpers.EnumLookup.GetInt(110316)
                            ' The warning fires on the row where count first reaches the
                            ' threshold. That row is the one selected and activated, and it
                            ' can be an earlier row rather than the edited one.
                            If count = AppHelpers.EnumLookup.GetInt(110320) Then
                                ' Every warning in this function passes the same caption key and
                                ' differs only in the message key, so a rule's text is changed
                                ' through its message key alone. The buttons and icon are
                                ' looked-up integers cast to the MessageBoxButtons and
                                ' MessageBoxIcon enums. Such a cast does not check the value, so
                                ' whatever the lookup returns is passed through as is.
                                Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(129453), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(110324), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(110328), MessageBoxIcon))
                                ' The font is taken from the scanned row in the fixed repeat
                                ' column, not from the edited cell, because the row being flagged
                                ' is the one where the threshold was met. The address is rebuilt
                                ' from the column key and the row number as text each time a range
                                ' is needed.
                                Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(index)), System.Reflection.Missing.Value))
                                ' Each rejection path reads its own three lookup keys for the
                                ' colour parts. Changing the rejection colour therefore means
                                ' changing every such trio, because no single shared value feeds
                                ' them all.
                                colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110332), AppHelpers.EnumLookup.GetInt(110336), AppHelpers.EnumLookup.GetInt(110340))
                                ' colorValue is declared as Object and handed to SetColor
                                ' unchanged. Here it carries a FromRgb result, while the colour
                                ' step at the end of the function may hand over a string through
                                ' the same variable, so SetColor receives both kinds.
                                AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                                ' Selection and activation each build a fresh range from the same
                                ' address instead of reusing one range object. Select before
                                ' activate is the same order every other rejection path in this
                                ' function follows.
                                AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(index)), System.Reflection.Missing.Value))
                                ' Activation comes after the warning call and the recolouring, so
                                ' it is the last sheet change made before the function returns
                                ' with the looked-up rejection result.
                                AppHelpers.RangeFormatter.ActivateRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(index)), System.Reflection.Missing.Value))
                                ' Returns before any matching rows further down, and before
                                ' the type checks and colour step for the edited cell.
                                Return AppHelpers.EnumLookup.GetInt(110344) <> 0
                            End If
                            ' Each matching row found before the threshold is reached gets
                            ' this second colour. A repeat that stays under the limit
                            ' therefore restyles the earlier rows too, not just the edited
                            ' one.
                            Dim normalFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(43489), AppHelpers.IndexFormatter.ToText(index)), System.Reflection.Missing.Value))
                            ' Matches below the threshold take a second colour trio from their own
                            ' lookup keys, separate from the warning colour. The two states can be
                            ' told apart on the sheet only as far as those lookups give different
                            ' values.
                            colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110348), AppHelpers.EnumLookup.GetInt(110352), AppHelpers.EnumLookup.GetInt(110356))
                            ' Because the loop runs up to and including the edited row, the edited
                            ' cell itself is recoloured here when it matches. If the edited column
                            ' is the scanned one, the colour step at the end of the function may
                            ' then set its font again.
                            AppHelpers.FontApplier.SetColor(normalFont, colorValue)
                        End If
                    Next
                End If
            End If

            ' The column's type is read from a fixed header row of the same column. The tests
            ' form one ElseIf chain using substring Contains, so only the first matching
            ' marker applies. If one marker text contains another, the earlier branch takes
            ' it, so reordering the branches changes which rule a column gets.
            If AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(110364))), System.Reflection.Missing.Value)))), AppHelpers.ManifestDataHolder.GetString2(129496)) Then
                ' For this type the function returns straight away, so no colour is applied to
                ' the cell.
                Return AppHelpers.EnumLookup.GetInt(110368) <> 0

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(110372))), System.Reflection.Missing.Value)))), AppHelpers.ManifestDataHolder.GetString2(129509)) Then
                ' The test and the write-back both use the original value, so the sheet cell is
                ' rewritten only when the substring is present. A value without it leaves the cell
                ' untouched. The write passes Missing as the second argument of SetCellValue and
                ' the stripped text as the new content.
                If AppHelpers.StringMatcher.Contains(value, AppHelpers.ManifestDataHolder.GetString2(4555)) Then
                    ' This writes the stripped text back into the sheet cell, so the sheet
                    ' shows the same text that is checked.
                    AppHelpers.RangeWriter.SetCellValue(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value), System.Reflection.Missing.Value, AppHelpers.StringReplacer.Replace(value, AppHelpers.ManifestDataHolder.GetString2(4555), ""))
                End If
                ' value is passed ByVal, so removing this substring changes only the local
                ' copy the checks below see, not the caller's string.
                If AppHelpers.StringMatcher.Contains(value, AppHelpers.ManifestDataHolder.GetString2(4555)) Then
                    ' The local copy is stripped only after the sheet has been written. Stripping
                    ' it first would make the write-back's own Contains test fail, leaving the
                    ' sheet cell holding the unstripped text while the checks below saw the
                    ' stripped one.
                    value = AppHelpers.StringReplacer.Replace(value, AppHelpers.ManifestDataHolder.GetString2(4555), "")
                End If
                ' AppSettings.ItemCount decides whether the value must pass Check_ItemValue or
                ' Check_NumericValue. Or evaluates both comparisons.
                If AppHelpers.AppSettings.ItemCount = AppHelpers.EnumLookup.GetInt(110376) Or AppHelpers.AppSettings.ItemCount = AppHelpers.EnumLookup.GetInt(110380) Then
                    ' Check_ItemValue sees the stripped value, so a value that differed only by
                    ' the removed substring is judged the same as one typed without it. Its
                    ' Boolean result alone decides rejection; no other condition is combined with
                    ' it.
                    If Not Check_ItemValue(value) Then
                        ' Each rejection follows the same order: show the warning, recolour
                        ' the font, select the cell, then activate it so it is the current
                        ' cell when the user returns to the sheet.
                        Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(129526), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(110384), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(110388), MessageBoxIcon))
                        ' From here on, rejection paths take the font of the edited cell itself,
                        ' built from the column letter and row passed in. The repeat warning above
                        ' instead used a scanned row of the fixed column.
                        Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                        ' This trio uses different lookup keys from the numeric path just below,
                        ' so the two rules under the item-count switch can give different
                        ' rejection colours.
                        colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110392), AppHelpers.EnumLookup.GetInt(110396), AppHelpers.EnumLookup.GetInt(110400))
                        AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                        AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                        AppHelpers.RangeFormatter.ActivateRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                        ' Which Boolean this yields depends on the lookup. Nothing in the function
                        ' fixes rejection to False or success to True, so a caller should compare
                        ' against what the lookups actually return rather than assume a literal.
                        Return AppHelpers.EnumLookup.GetInt(110404) <> 0
                    End If
                Else
                    ' For any other ItemCount, the value must pass Check_NumericValue instead.
                    If Not Check_NumericValue(value) Then
                        ' This message key is shared with two later numeric branches, so editing
                        ' its text changes the warning for all three rules at once.
                        Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(129589), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(110408), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(110412), MessageBoxIcon))
                        Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                        colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110416), AppHelpers.EnumLookup.GetInt(110420), AppHelpers.EnumLookup.GetInt(110424))
                        AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                        AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                        AppHelpers.RangeFormatter.ActivateRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                        ' A value that passes either check here leaves the ElseIf chain and
                        ' reaches the colour step. The sheet then shows whatever the write-back
                        ' above left in the cell.
                        Return AppHelpers.EnumLookup.GetInt(110428) <> 0
                    End If
                End If

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(110432))), System.Reflection.Missing.Value)))), AppHelpers.ManifestDataHolder.GetString2(129668)) Then
                ' The value must equal one of two fixed strings once normalized. Anything
                ' else, an empty string included, is rejected. The two sides go through
                ' different calls: StringConverter2.AsString and Normalize on the first,
                ' Normalize alone on the second.
                If AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(value)), AppHelpers.ManifestDataHolder.GetString2(19952), AppHelpers.EnumLookup.GetInt(110436) <> 0) <> AppHelpers.EnumLookup.GetInt(110440) And AppHelpers.StringComparer.CompareString(AppHelpers.TextNormalizer.Normalize(value), AppHelpers.ManifestDataHolder.GetString2(109278), AppHelpers.EnumLookup.GetInt(110444) <> 0) <> AppHelpers.EnumLookup.GetInt(110448) Then
                    ' The two fixed strings are only compared, never written back, so a value that
                    ' passes stays in the sheet exactly as typed and only its font changes
                    ' afterwards. The third argument of each CompareString is its own lookup
                    ' turned into a Boolean, so case handling can differ between the two strings.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(129683), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(110452), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(110456), MessageBoxIcon))
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110460), AppHelpers.EnumLookup.GetInt(110464), AppHelpers.EnumLookup.GetInt(110468))
                    AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    AppHelpers.RangeFormatter.ActivateRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    ' Rejection here ends the function before the colour step, so a rejected cell
                    ' keeps the rejection colour until it is edited and checked again.
                    Return AppHelpers.EnumLookup.GetInt(110472) <> 0
                End If

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.TextNormalizer.Normalize(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(110476))), System.Reflection.Missing.Value))))), AppHelpers.ManifestDataHolder.GetString2(129776)) Or AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(110480))), System.Reflection.Missing.Value)))), AppHelpers.ManifestDataHolder.GetString2(129799)) Then
                ' This branch is entered when either of two header rows in the column carries its
                ' marker. The first header text is normalized before the Contains test and the
                ' second is not, so the same header text can match through one test and miss
                ' through the other. Both header cells are read each time this test is reached.
                If Not Check_NumericValue(value) Then
                    ' This warning reuses the message key of the Check_NumericValue path under the
                    ' item-count switch, so both rules show the same text.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(129589), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(110484), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(110488), MessageBoxIcon))
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110492), AppHelpers.EnumLookup.GetInt(110496), AppHelpers.EnumLookup.GetInt(110500))
                    AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    AppHelpers.RangeFormatter.ActivateRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    ' The rejection result comes from its own lookup key, separate from the keys
                    ' the other branches return.
                    Return AppHelpers.EnumLookup.GetInt(110504) <> 0
                End If

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(110508))), System.Reflection.Missing.Value)))), AppHelpers.ManifestDataHolder.GetString2(129808)) Then
                ' Same numeric check as above, but with its own message, which is shared with
                ' the branch below.
                If Not Check_NumericValue(value) Then
                    ' This message key is shared with both validator paths of the next branch, so
                    ' the three numeric rules that use it always show the same text.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(129833), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(110512), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(110516), MessageBoxIcon))
                    ' The font belongs to the edited cell, addressed by the column letter and row
                    ' passed in, as in every rejection path after the repeat scan.
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110520), AppHelpers.EnumLookup.GetInt(110524), AppHelpers.EnumLookup.GetInt(110528))
                    AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    AppHelpers.RangeFormatter.ActivateRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    Return AppHelpers.EnumLookup.GetInt(110532) <> 0
                End If

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(110536))), System.Reflection.Missing.Value)))), AppHelpers.ManifestDataHolder.GetString2(129912)) Then
                ' AppSettings.WindowY switches this type between Check_NumericValue and
                ' NumericValidator.IsValid. Both paths show the same message.
                If AppHelpers.AppSettings.WindowY = AppHelpers.EnumLookup.GetInt(110540) Then
                    ' The setting is read at the moment of each check, so changing WindowY while
                    ' the form is open switches the rule for cells edited afterwards. Cells
                    ' checked earlier keep the colours they already have.
                    If Not Check_NumericValue(value) Then
                        Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(129833), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(110544), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(110548), MessageBoxIcon))
                        Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                        colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110552), AppHelpers.EnumLookup.GetInt(110556), AppHelpers.EnumLookup.GetInt(110560))
                        AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                        AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                        AppHelpers.RangeFormatter.ActivateRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                        ' Returning here skips the NumericValidator path, so only one of the two
                        ' validators ever runs for a given cell.
                        Return AppHelpers.EnumLookup.GetInt(110564) <> 0
                    End If
                Else
                    ' NumericValidator.IsValid is the alternative rule used for any WindowY
                    ' other than the looked-up value.
                    If Not AppHelpers.NumericValidator.IsValid(value) Then
                        ' The IsValid path passes the same message key as the Check_NumericValue
                        ' path, so the warning does not show which validator rejected the value.
                        Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(129833), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(110568), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(110572), MessageBoxIcon))
                        Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                        colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110576), AppHelpers.EnumLookup.GetInt(110580), AppHelpers.EnumLookup.GetInt(110584))
                        AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                        AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                        AppHelpers.RangeFormatter.ActivateRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                        ' Like the other rejection results, this one comes from its own lookup,
                        ' not from the validator's return value.
                        Return AppHelpers.EnumLookup.GetInt(110588) <> 0
                    End If
                End If

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(110592))), System.Reflection.Missing.Value)))), AppHelpers.ManifestDataHolder.GetString2(129925)) Then
                ' This branch repeats the plain numeric rule with the general numeric message, the
                ' same pairing as the branch entered through either of two header rows.
                If Not Check_NumericValue(value) Then
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(129589), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(110596), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(110600), MessageBoxIcon))
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110604), AppHelpers.EnumLookup.GetInt(110608), AppHelpers.EnumLookup.GetInt(110612))
                    AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    AppHelpers.RangeFormatter.ActivateRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    ' A value that passes goes straight to the colour step, with no stripping or
                    ' write-back as in the item-count branch.
                    Return AppHelpers.EnumLookup.GetInt(110616) <> 0
                End If

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(110620))), System.Reflection.Missing.Value))))), AppHelpers.TextNormalizer.NormalizeKey(AppHelpers.ManifestDataHolder.GetString2(129940))) Then
                ' An exception from the pattern match is swallowed by the inner Catch. The
                ' cell then counts as passing and goes on to the colour step instead of being
                ' rejected.
                Try
                    ' The pattern comes from ManifestDataHolder and is applied to the raw
                    ' value, not to a UpperCaseConverter.ReadValue result as in the branches
                    ' below.
                    Dim pattern As String = AppHelpers.ManifestDataHolder.GetString2(129965)
                    ' The pattern string is fetched inside the inner Try, before the match. A
                    ' failure while fetching it is therefore swallowed too, and the cell is
                    ' treated as passing.
                    If Not AppHelpers.LikePatternMatcher.IsMatch(value, pattern) Then
                        ' This message key is used only by this pattern rule.
                        Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(130086), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(110624), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(110628), MessageBoxIcon))
                        Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                        colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110632), AppHelpers.EnumLookup.GetInt(110636), AppHelpers.EnumLookup.GetInt(110640))
                        AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                        AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                        AppHelpers.RangeFormatter.ActivateRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                        ' A Return inside the inner Try leaves the function directly. The empty
                        ' inner Catch is not involved, and the rejection result still comes from a
                        ' lookup.
                        Return AppHelpers.EnumLookup.GetInt(110644) <> 0
                    End If
                Catch ex As Exception
                End Try

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(110648))), System.Reflection.Missing.Value))))), AppHelpers.ManifestDataHolder.GetString2(130183)) Then
                ' Both limits are inclusive, because the tests use strict less-than and
                ' greater-than. If the two lookups gave 3 and 8, lengths 3 through 8 would go on
                ' to the pattern step, while lengths 2 and 9 would be rejected here. With Or,
                ' GetLength is called twice on every pass.
                If AppHelpers.CountChecker.GetLength(value) < AppHelpers.EnumLookup.GetInt(110652) Or AppHelpers.CountChecker.GetLength(value) > AppHelpers.EnumLookup.GetInt(110656) Then
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(130226), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(110660), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(110664), MessageBoxIcon))
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110668), AppHelpers.EnumLookup.GetInt(110672), AppHelpers.EnumLookup.GetInt(110676))
                    AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    AppHelpers.RangeFormatter.ActivateRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    ' A length failure returns before the pattern local is read, so the pattern is
                    ' fetched only for values whose length is in range.
                    Return AppHelpers.EnumLookup.GetInt(110680) <> 0
                End If
                ' Only checked once the length is in range.
                Dim lengthPattern As String = AppHelpers.ManifestDataHolder.GetString2(130265)
                ' Both failures in this branch show the same message key, so the user gets one
                ' warning text whether the length or the pattern was wrong.
                If Not AppHelpers.LikePatternMatcher.IsMatch(AppHelpers.UpperCaseConverter.ReadValue(value), lengthPattern) Then
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(130226), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(110684), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(110688), MessageBoxIcon))
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110692), AppHelpers.EnumLookup.GetInt(110696), AppHelpers.EnumLookup.GetInt(110700))
                    AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    AppHelpers.RangeFormatter.ActivateRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    ' A value that passes both steps is left in the sheet as typed. The ReadValue
                    ' result is used only for matching and is never written back.
                    Return AppHelpers.EnumLookup.GetInt(110704) <> 0
                End If

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(110708))), System.Reflection.Missing.Value))))), AppHelpers.ManifestDataHolder.GetString2(130348)) Then
                ' The value is valid only if at least one row matches in one table of the
                ' current ArchiveData data set. The filter text is built from a column key,
                ' the value after SessionState.ToStr and UpperCaseConverter.ReadValue, and a
                ' closing piece. A value with no matching row, including an empty one, is
                ' rejected.
                If AppHelpers.RowSelector2.Select(AppHelpers.TableAccess.GetTable(AppHelpers.DataSetAccessor.GetTables(AppHelpers.AppSettings.ArchiveData), AppHelpers.EnumLookup.GetInt(110712)), AppHelpers.FilterBuilder3.BuildFilter(AppHelpers.ManifestDataHolder.GetString2(130395), AppHelpers.UpperCaseConverter.ReadValue(AppHelpers.SessionState.ToStr(value)), AppHelpers.ManifestDataHolder.GetString2(12688))).Length = 0 Then
                    ' Only a Length of zero rejects, so one matching row or many are accepted
                    ' alike. The table is picked from ArchiveData's tables by a looked-up index,
                    ' so the result depends on what that data set holds at the moment of the
                    ' check. The value text is embedded in the filter string after conversion, so
                    ' characters in the value become part of the filter expression.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(130422), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(110716), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(110720), MessageBoxIcon))
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110724), AppHelpers.EnumLookup.GetInt(110728), AppHelpers.EnumLookup.GetInt(110732))
                    AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    AppHelpers.RangeFormatter.ActivateRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    ' Rejection here does not alter ArchiveData. Only the cell's font, selection
                    ' and activation change.
                    Return AppHelpers.EnumLookup.GetInt(110736) <> 0
                End If

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(110740))), System.Reflection.Missing.Value))))), AppHelpers.ManifestDataHolder.GetString2(130463)) Then
                ' The code check has two steps: an exact length on the raw value, then a
                ' pattern on the ReadValue result. Both steps show the same message.
                Dim codePattern As String = AppHelpers.ManifestDataHolder.GetString2(130482)
                ' The length is compared for inequality, so a value that is too short or too
                ' long fails here before the pattern is tried.
                If AppHelpers.CountChecker.GetLength(value) <> AppHelpers.EnumLookup.GetInt(110744) Then
                    ' If the length lookup gave 4, both "123" and "12345" would fail here with the
                    ' same warning as a pattern failure, and only four-character values would go
                    ' on to the pattern. The pattern local was already read before this test,
                    ' whatever the length.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(130513), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(110748), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(110752), MessageBoxIcon))
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110756), AppHelpers.EnumLookup.GetInt(110760), AppHelpers.EnumLookup.GetInt(110764))
                    AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    AppHelpers.RangeFormatter.ActivateRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    Return AppHelpers.EnumLookup.GetInt(110768) <> 0
                End If
                ' Reached only when the length is exactly right.
                If Not AppHelpers.LikePatternMatcher.IsMatch(AppHelpers.UpperCaseConverter.ReadValue(value), codePattern) Then
                    ' The length rule runs on the raw value and the pattern rule on ReadValue's
                    ' result. A value passes only when both agree, so changing either the length
                    ' lookup or the pattern alone can make every value fail.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(130513), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(110772), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(110776), MessageBoxIcon))
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110780), AppHelpers.EnumLookup.GetInt(110784), AppHelpers.EnumLookup.GetInt(110788))
                    AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    AppHelpers.RangeFormatter.ActivateRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    ' Rejection from either step of this branch uses its own set of lookup keys
                    ' for colour, buttons, icon and result.
                    Return AppHelpers.EnumLookup.GetInt(110792) <> 0
                End If

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(110796))), System.Reflection.Missing.Value))))), AppHelpers.ManifestDataHolder.GetString2(130550)) Then
                ' Same two-step shape as the code check above, with its own length, pattern
                ' and message.
                Dim numberPattern As String = AppHelpers.ManifestDataHolder.GetString2(130569)
                ' The pattern local is fetched before this length test, so it is read even when
                ' the length is wrong and the function returns here.
                If AppHelpers.CountChecker.GetLength(value) <> AppHelpers.EnumLookup.GetInt(110800) Then
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(130582), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(110804), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(110808), MessageBoxIcon))
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110812), AppHelpers.EnumLookup.GetInt(110816), AppHelpers.EnumLookup.GetInt(110820))
                    AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    AppHelpers.RangeFormatter.ActivateRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    ' A wrong length ends the check here, so the pattern below never sees values
                    ' of the wrong length.
                    Return AppHelpers.EnumLookup.GetInt(110824) <> 0
                End If
                ' Reached only when the length is exactly right.
                If Not AppHelpers.LikePatternMatcher.IsMatch(AppHelpers.UpperCaseConverter.ReadValue(value), numberPattern) Then
                    ' This is the same message key as the length failure above, so the warning
                    ' text does not say which step failed.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(130582), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(110828), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(110832), MessageBoxIcon))
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110836), AppHelpers.EnumLookup.GetInt(110840), AppHelpers.EnumLookup.GetInt(110844))
                    AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    AppHelpers.RangeFormatter.ActivateRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    Return AppHelpers.EnumLookup.GetInt(110848) <> 0
                End If

            ElseIf AppHelpers.StringMatcher.Contains(AppHelpers.TextNormalizer.Normalize(AppHelpers.StringConverter2.AsString(AppHelpers.StringConverter2.AsString(AppHelpers.KeyConverter.ToKey(AppHelpers.RangeContentReader.GetText(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(AppHelpers.EnumLookup.GetInt(110852))), System.Reflection.Missing.Value)))))), AppHelpers.ManifestDataHolder.GetString2(130619)) Then
                ' The date pattern comes from a different part of ManifestDataHolder than the
                ' other patterns. Length is checked first, then the pattern on the ReadValue
                ' result.
                Dim datePattern As String = AppHelpers.ManifestDataHolder.GetString2(98921)
                ' The header text for this branch goes through AsString twice before Normalize.
                ' The date rule itself keeps the same length-then-pattern order as the code and
                ' number rules.
                If AppHelpers.CountChecker.GetLength(value) <> AppHelpers.EnumLookup.GetInt(110856) Then
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(130668), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(110860), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(110864), MessageBoxIcon))
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110868), AppHelpers.EnumLookup.GetInt(110872), AppHelpers.EnumLookup.GetInt(110876))
                    AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    AppHelpers.RangeFormatter.ActivateRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    ' Returning on a length mismatch means the date pattern never has to handle
                    ' text of another length.
                    Return AppHelpers.EnumLookup.GetInt(110880) <> 0
                End If
                ' Reached only when the length is exactly right.
                If Not AppHelpers.LikePatternMatcher.IsMatch(AppHelpers.UpperCaseConverter.ReadValue(value), datePattern) Then
                    ' Only matching is done; the date is not rewritten into any normalized form,
                    ' so a passing value stays in the sheet exactly as typed.
                    Dim answer As DialogResult = AppHelpers.MessageBoxPresenter.Show(AppHelpers.ManifestDataHolder.GetString2(130668), AppHelpers.ManifestDataHolder.GetString2(49885), CType(AppHelpers.EnumLookup.GetInt(110884), MessageBoxButtons), CType(AppHelpers.EnumLookup.GetInt(110888), MessageBoxIcon))
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110892), AppHelpers.EnumLookup.GetInt(110896), AppHelpers.EnumLookup.GetInt(110900))
                    AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                    AppHelpers.ComRangeSelector.SelectRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    AppHelpers.RangeFormatter.ActivateRange(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    Return AppHelpers.EnumLookup.GetInt(110904) <> 0
                End If
            End If

            ' Reached only when the value passed its type check, or when the column had no
            ' matching type. The mode flags are tested in order: exporting, then loading, then
            ' auto-filling, then none. If several flags are set, the first one wins.
            If _isExporting Then
                ' During export, four specific columns get a colour given as a string. All
                ' other columns get an RGB colour. Or evaluates all four comparisons.
                If AppHelpers.StringComparer.CompareString(column, AppHelpers.ManifestDataHolder.GetString2(43682), AppHelpers.EnumLookup.GetInt(110908) <> 0) = AppHelpers.EnumLookup.GetInt(110912) Or AppHelpers.StringComparer.CompareString(column, AppHelpers.ManifestDataHolder.GetString2(3176), AppHelpers.EnumLookup.GetInt(110916) <> 0) = AppHelpers.EnumLookup.GetInt(110920) _
                    Or AppHelpers.StringComparer.CompareString(column, AppHelpers.ManifestDataHolder.GetString2(44536), AppHelpers.EnumLookup.GetInt(110924) <> 0) = AppHelpers.EnumLookup.GetInt(110928) Or AppHelpers.StringComparer.CompareString(column, AppHelpers.ManifestDataHolder.GetString2(44542), AppHelpers.EnumLookup.GetInt(110932) <> 0) = AppHelpers.EnumLookup.GetInt(110936) Then
                    ' A column equal to any one of the four keys takes the string colour. Here
                    ' each CompareString result is tested against a looked-up value, whereas the
                    ' loading and auto-fill branches below test against 0 directly.
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    ' The colour here is a string from ManifestDataHolder, not a FromRgb
                    ' result. The same string is used in all three modes.
                    colorValue = AppHelpers.ManifestDataHolder.GetString2(43797)
                    ' SetColor receives a string here and a FromRgb result in the Else branch,
                    ' both through the same Object variable.
                    AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                Else
                    ' The RGB fallback for export reads its own lookup keys, separate from the
                    ' loading, auto-fill and no-mode colours, so each mode's default colour is set
                    ' in its own place.
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110940), AppHelpers.EnumLookup.GetInt(110944), AppHelpers.EnumLookup.GetInt(110948))
                    AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                End If
            ElseIf _isLoading Then
                ' During loading, only one column gets the string colour. Equality here means
                ' the comparison returns 0.
                If AppHelpers.StringComparer.CompareString(column, AppHelpers.ManifestDataHolder.GetString2(43634), AppHelpers.EnumLookup.GetInt(110952) <> 0) = 0 Then
                    ' This is the only column that keeps the string colour while loading. Its key
                    ' differs from each of the four export column keys.
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    colorValue = AppHelpers.ManifestDataHolder.GetString2(43797)
                    AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                Else
                    ' Every other column gets the loading fallback colour, whichever type branch
                    ' the value passed.
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110956), AppHelpers.EnumLookup.GetInt(110960), AppHelpers.EnumLookup.GetInt(110964))
                    AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                End If
            ElseIf _isAutoFilling Then
                ' During auto-fill, a different single column gets the string colour.
                If AppHelpers.StringComparer.CompareString(column, AppHelpers.ManifestDataHolder.GetString2(44548), AppHelpers.EnumLookup.GetInt(110968) <> 0) = 0 Then
                    ' The auto-fill column is read from a key that differs from both the loading
                    ' column key and the four export keys.
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    colorValue = AppHelpers.ManifestDataHolder.GetString2(43797)
                    AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                Else
                    ' All other columns during auto-fill get this branch's own RGB trio.
                    Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                    colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110972), AppHelpers.EnumLookup.GetInt(110976), AppHelpers.EnumLookup.GetInt(110980))
                    AppHelpers.FontApplier.SetColor(cellFont, colorValue)
                End If
            Else
                ' With no mode flag set, every valid cell gets the same RGB colour, whatever
                ' its column.
                Dim cellFont As OWC11.Font = AppHelpers.FontAccessor.GetFont(AppHelpers.RangeAccessor.GetRange(AppHelpers.SheetAccessor.GetWorksheet(ExcelObj), AppHelpers.FilterBuilder.BuildFilter(column, AppHelpers.IndexFormatter.ToText(row)), System.Reflection.Missing.Value))
                ' With no mode flag set, the edited column is never compared, so every passing
                ' cell, including those whose column header matched no type marker, gets this one
                ' colour.
                colorValue = AppHelpers.ColorFactory4.FromRgb(AppHelpers.EnumLookup.GetInt(110984), AppHelpers.EnumLookup.GetInt(110988), AppHelpers.EnumLookup.GetInt(110992))
                ' After this colour is applied, nothing else touches the cell before the success
                ' result is returned.
                AppHelpers.FontApplier.SetColor(cellFont, colorValue)
            End If

            ' Success result. It comes from a lookup like the rejection results, so callers
            ' must rely on the value returned, not on which path was taken.
            Return AppHelpers.EnumLookup.GetInt(110996) <> 0
        Catch ex As Exception
        End Try

    End Function
End Class
