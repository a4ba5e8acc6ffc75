' Checks a fixed-asset schedule held in three spreadsheet controls, recolouring each checked
' cell's font and counting the cells that fail. The method reads headings and a grid from
' ExcelObj's active sheet, and one row addressed by column letter from AxSpreadsheet1's active
' sheet. It reads Excel_AI's active sheet only when AiCheckBox is ticked. The form's ColumnCount
' field picks the validators: two of its values send cells to IsValidCodeList and IsValidNameList,
' and any other value sends them to MatchesSheetPattern and MatchesSummaryPattern. Loop bounds,
' row and column positions, colours, thresholds and return values are all read at run time from
' ManifestKeyHolder.GetInt and ManifestDataHolder.GetString2.
Imports System.Math
Imports System.Web
Imports DevExpress.XtraSpreadsheet
Imports Brasatia.CGST.DALC
Imports DevExpress.Spreadsheet
Imports App
Partial Public Class frm_FixedAssetsExcel
    Inherits Form

    ''' <summary>
    ''' Runs three checks in order: required headings, then the main sheet's cells, then the
    ''' optional extra sheet. A missing heading returns at once, before any cell is recoloured.
    ''' Every invalid cell adds to i, and the total is judged once at the end. If any step throws,
    ''' the Catch shows its message and the function returns False, the default for Boolean.
    ''' </summary>
    Private Function ApplyCellFormatting() As Boolean
        ' i starts from a looked-up value, and each rejected cell adds a looked-up increment to
        ' it. The total is compared with a looked-up threshold only after all three sheets have
        ' been scanned.
        Dim i As Integer = ManifestKeyHolder.GetInt(288320)

        Dim col As Integer = ManifestKeyHolder.GetInt(288324)
        Dim f As Integer
        Dim colindex As Integer
        Try
            ' For each column in the looked-up range, the column counts as used if any of four
            ' looked-up rows has a value, and a used column must then have its heading row filled.
            ' For example, a value in one of those rows with a heading cell that is Nothing stops
            ' the whole check at that column.
            For col = ManifestKeyHolder.GetInt(288328) To ManifestKeyHolder.GetInt(288588) Step ManifestKeyHolder.GetInt(288584)
                ' VB's Or does not short-circuit, so all four cells are read even when the first
                ' already has a value.
                If Not ExcelObj.ActiveSheet.Cells(ManifestKeyHolder.GetInt(288332), col).Value Is Nothing Or
                    Not ExcelObj.ActiveSheet.Cells(ManifestKeyHolder.GetInt(288368), col).Value Is Nothing Or
                    Not ExcelObj.ActiveSheet.Cells(ManifestKeyHolder.GetInt(288404), col).Value Is Nothing Or
                    Not ExcelObj.ActiveSheet.Cells(ManifestKeyHolder.GetInt(288440), col).Value Is Nothing Then
                    If ExcelObj.ActiveSheet.Cells(ManifestKeyHolder.GetInt(288476), col).Value Is Nothing Then

                        ' The column number in the message is col minus a looked-up offset, so it
                        ' can differ from the grid index used by Cells.
                        Dim x As DialogResult = MessageBox.Show("Column " & (col - ManifestKeyHolder.GetInt(288512)) & " is not present.Please correct this in fixed asset schedule.")
                        ' Selecting and activating the heading cell moves the user's cursor to the
                        ' column that needs correcting once the message is closed.
                        ExcelObj.ActiveSheet.Range(ExcelObj.ActiveSheet.Cells(ManifestKeyHolder.GetInt(288516), col)).Select()
                        ExcelObj.ActiveSheet.Range(ExcelObj.ActiveSheet.Cells(ManifestKeyHolder.GetInt(288548), col)).Activate()
                        ' Converting a looked-up integer to Boolean gives True for any nonzero
                        ' value and False for zero. The same rule applies to each later Return.
                        Return ManifestKeyHolder.GetInt(288580) <> 0
                    End If
                End If
            Next

            ' f walks rows and colindex walks columns within each row. A cell that tests as empty
            ' is skipped, so it is neither recoloured nor counted.
            For f = ManifestKeyHolder.GetInt(288592) To ManifestKeyHolder.GetInt(289240) Step ManifestKeyHolder.GetInt(289236)
                For colindex = ManifestKeyHolder.GetInt(288596) To ManifestKeyHolder.GetInt(289232) Step ManifestKeyHolder.GetInt(289228)
                    If Not ExcelObj.ActiveSheet.Cells(f, colindex).Value = Nothing Then
                        ' ColumnCount chooses the family of validators. Within each family, the
                        ' row number chooses which check applies, using the same row groups in
                        ' both families.
                        If ColumnCount = ManifestKeyHolder.GetInt(288636) Or ColumnCount = ManifestKeyHolder.GetInt(288640) Then
                            ' In this row group, the font is first set to a looked-up colour and
                            ' is changed to the rejection colour only when the check fails. A cell
                            ' corrected since an earlier run therefore loses its earlier rejection
                            ' colour.
                            If f = ManifestKeyHolder.GetInt(288644) Or f = ManifestKeyHolder.GetInt(288648) Or f = ManifestKeyHolder.GetInt(288652) Then
                                ExcelObj.ActiveSheet.Range(ExcelObj.ActiveSheet.Cells(f, colindex)).Font.Color = ManifestDataHolder.GetString2(43797)
                                ' The value is trimmed and upper-cased before the lookup, so " ab
                                ' " and "AB" are judged alike.
                                If Not IsValidCodeList(Trim(UCase(ExcelObj.ActiveSheet.Cells(f, colindex).Value))) Then
                                    ExcelObj.ActiveSheet.Range(ExcelObj.ActiveSheet.Cells(f, colindex)).Font.Color = ManifestKeyHolder.GetInt(288744)
                                    i = i + ManifestKeyHolder.GetInt(288748)
                                End If
                            ElseIf f = ManifestKeyHolder.GetInt(288752) Or f = ManifestKeyHolder.GetInt(288756) Then
                                If Not IsValidNameList(Trim(UCase(ExcelObj.ActiveSheet.Cells(f, colindex).Value))) Then
                                    ExcelObj.ActiveSheet.Range(ExcelObj.ActiveSheet.Cells(f, colindex)).Font.Color = ManifestKeyHolder.GetInt(288820)
                                    i = i + ManifestKeyHolder.GetInt(288824)
                                End If
                            Else
                                ' Every row outside the named groups gets an RGB colour built from
                                ' three looked-up components, and then the code-list check.
                                ExcelObj.ActiveSheet.Range(ExcelObj.ActiveSheet.Cells(f, colindex)).Font.Color = RGB(ManifestKeyHolder.GetInt(288856), ManifestKeyHolder.GetInt(288860), ManifestKeyHolder.GetInt(288864))
                                If Not IsValidCodeList(Trim(UCase(ExcelObj.ActiveSheet.Cells(f, colindex).Value))) Then
                                    ExcelObj.ActiveSheet.Range(ExcelObj.ActiveSheet.Cells(f, colindex)).Font.Color = ManifestKeyHolder.GetInt(288928)
                                    i = i + ManifestKeyHolder.GetInt(288932)
                                End If
                            End If
                        ElseIf f = ManifestKeyHolder.GetInt(288936) Or f = ManifestKeyHolder.GetInt(288940) Or f = ManifestKeyHolder.GetInt(288944) Then
                            ExcelObj.ActiveSheet.Range(ExcelObj.ActiveSheet.Cells(f, colindex)).Font.Color = ManifestDataHolder.GetString2(43797)
                            If Not MatchesSheetPattern(Trim(UCase(ExcelObj.ActiveSheet.Cells(f, colindex).Value))) Then
                                ExcelObj.ActiveSheet.Range(ExcelObj.ActiveSheet.Cells(f, colindex)).Font.Color = ManifestKeyHolder.GetInt(289036)
                                i = i + ManifestKeyHolder.GetInt(289040)
                            End If
                        ElseIf f = ManifestKeyHolder.GetInt(289044) Or f = ManifestKeyHolder.GetInt(289048) Then
                            If Not MatchesSummaryPattern(Trim(UCase(ExcelObj.ActiveSheet.Cells(f, colindex).Value))) Then
                                ExcelObj.ActiveSheet.Range(ExcelObj.ActiveSheet.Cells(f, colindex)).Font.Color = ManifestKeyHolder.GetInt(289112)
                                i = i + ManifestKeyHolder.GetInt(289116)
                            End If
                        Else
                            ExcelObj.ActiveSheet.Range(ExcelObj.ActiveSheet.Cells(f, colindex)).Font.Color = RGB(ManifestKeyHolder.GetInt(289148), ManifestKeyHolder.GetInt(289152), ManifestKeyHolder.GetInt(289156))
                            If Not MatchesSheetPattern(Trim(UCase(ExcelObj.ActiveSheet.Cells(f, colindex).Value))) Then
                                ExcelObj.ActiveSheet.Range(ExcelObj.ActiveSheet.Cells(f, colindex)).Font.Color = ManifestKeyHolder.GetInt(289220)
                                i = i + ManifestKeyHolder.GetInt(289224)
                            End If
                        End If
                    End If
                Next
            Next

            ' Here f runs over character codes, and Chr(f) turns each code into a column letter.
            ' The letter is joined to one looked-up row string to form a single cell address, so
            ' this loop covers one row only.
            For f = ManifestKeyHolder.GetInt(289244) To ManifestKeyHolder.GetInt(289512) Step ManifestKeyHolder.GetInt(289508)
                ' The inner Try wraps each address separately. An exception for one letter is
                ' dropped and the loop moves on to the next letter, without reaching the outer
                ' Catch.
                Try
                    If Not AxSpreadsheet1.ActiveSheet.Range(Chr(f) & ManifestDataHolder.GetString2(12221)).Value = Nothing Then
                        If ColumnCount = ManifestKeyHolder.GetInt(289252) Or ColumnCount = ManifestKeyHolder.GetInt(289256) Then
                            ' Branches are chosen by comparing the column letter with looked-up
                            ' strings, in place of the row numbers the main grid uses. The colour
                            ' and counting steps in each branch match the main grid.
                            If Chr(f) = ManifestDataHolder.GetString2(3179) Or Chr(f) = ManifestDataHolder.GetString2(44533) Or Chr(f) = ManifestDataHolder.GetString2(44536) Then
                                AxSpreadsheet1.ActiveSheet.Range(Chr(f) & ManifestDataHolder.GetString2(12221)).Font.Color = ManifestDataHolder.GetString2(43797)
                                If Not IsValidCodeList(Trim(UCase(AxSpreadsheet1.ActiveSheet.Range(Chr(f) & ManifestDataHolder.GetString2(12221)).Value))) Then
                                    AxSpreadsheet1.ActiveSheet.Range(Chr(f) & ManifestDataHolder.GetString2(12221)).Font.Color = ManifestKeyHolder.GetInt(289316)
                                    i = i + ManifestKeyHolder.GetInt(289320)
                                End If
                            ElseIf Chr(f) = ManifestDataHolder.GetString2(3176) Or Chr(f) = ManifestDataHolder.GetString2(44530) Then
                                If Not IsValidNameList(Trim(UCase(AxSpreadsheet1.ActiveSheet.Range(Chr(f) & ManifestDataHolder.GetString2(12221)).Value))) Then
                                    AxSpreadsheet1.ActiveSheet.Range(Chr(f) & ManifestDataHolder.GetString2(12221)).Font.Color = ManifestKeyHolder.GetInt(289372)
                                    i = i + ManifestKeyHolder.GetInt(289376)
                                End If
                            Else
                                AxSpreadsheet1.ActiveSheet.Range(Chr(f) & ManifestDataHolder.GetString2(12221)).Font.Color = RGB(ManifestKeyHolder.GetInt(289380), ManifestKeyHolder.GetInt(289384), ManifestKeyHolder.GetInt(289388))
                                If Not IsValidCodeList(Trim(UCase(AxSpreadsheet1.ActiveSheet.Range(Chr(f) & ManifestDataHolder.GetString2(12221)).Value))) Then
                                    AxSpreadsheet1.ActiveSheet.Range(Chr(f) & ManifestDataHolder.GetString2(12221)).Font.Color = ManifestKeyHolder.GetInt(289424)
                                    i = i + ManifestKeyHolder.GetInt(289428)
                                End If
                            End If
                        ElseIf Chr(f) = ManifestDataHolder.GetString2(3179) Or Chr(f) = ManifestDataHolder.GetString2(44533) Or Chr(f) = ManifestDataHolder.GetString2(44536) Then
                            AxSpreadsheet1.ActiveSheet.Range(Chr(f) & ManifestDataHolder.GetString2(12221)).Font.Color = ManifestDataHolder.GetString2(43797)
                            If Not MatchesSheetPattern(Trim(UCase(AxSpreadsheet1.ActiveSheet.Range(Chr(f) & ManifestDataHolder.GetString2(12221)).Value))) Then
                                AxSpreadsheet1.ActiveSheet.Range(Chr(f) & ManifestDataHolder.GetString2(12221)).Font.Color = ManifestKeyHolder.GetInt(289456)
                                i = i + ManifestKeyHolder.GetInt(289460)
                            End If
                        ElseIf Chr(f) = ManifestDataHolder.GetString2(3176) Or Chr(f) = ManifestDataHolder.GetString2(44530) Then
                            If Not MatchesSummaryPattern(Trim(UCase(AxSpreadsheet1.ActiveSheet.Range(Chr(f) & ManifestDataHolder.GetString2(12221)).Value))) Then
                                AxSpreadsheet1.ActiveSheet.Range(Chr(f) & ManifestDataHolder.GetString2(12221)).Font.Color = ManifestKeyHolder.GetInt(289480)
                                i = i + ManifestKeyHolder.GetInt(289484)
                            End If
                        Else
                            AxSpreadsheet1.ActiveSheet.Range(Chr(f) & ManifestDataHolder.GetString2(12221)).Font.Color = RGB(ManifestKeyHolder.GetInt(289488), ManifestKeyHolder.GetInt(289492), ManifestKeyHolder.GetInt(289496))
                            If Not MatchesSheetPattern(Trim(UCase(AxSpreadsheet1.ActiveSheet.Range(Chr(f) & ManifestDataHolder.GetString2(12221)).Value))) Then
                                AxSpreadsheet1.ActiveSheet.Range(Chr(f) & ManifestDataHolder.GetString2(12221)).Font.Color = ManifestKeyHolder.GetInt(289500)
                                i = i + ManifestKeyHolder.GetInt(289504)
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try
            Next

            ' Excel_AI is scanned only when AiCheckBox is ticked. Here the address is Chr(f) &
            ' colindex, so f gives the column letter and colindex gives the row number.
            If AiCheckBox.Checked Then
                For f = ManifestKeyHolder.GetInt(289516) To ManifestKeyHolder.GetInt(289588) Step ManifestKeyHolder.GetInt(289584)
                    For colindex = ManifestKeyHolder.GetInt(289520) To ManifestKeyHolder.GetInt(289580) Step ManifestKeyHolder.GetInt(289576)
                        ' The scan down a column stops at the first row whose looked-up key column
                        ' is blank. Rows after a gap are not checked, and the next letter starts
                        ' again from the first row.
                        If Trim(Excel_AI.ActiveSheet.Range(ManifestDataHolder.GetString2(43469) & colindex).Value) = "" Then
                            Exit For
                        End If
                        ' Values on this sheet are trimmed but not upper-cased, so validators see
                        ' the case as typed. Each cell is given either the rejection colour or an
                        ' acceptance colour, whatever colour it had before.
                        If ColumnCount = ManifestKeyHolder.GetInt(289528) Or ColumnCount = ManifestKeyHolder.GetInt(289532) Then
                            If Not IsValidCodeList(Trim(Excel_AI.ActiveSheet.Range(Chr(f) & colindex).Value)) Then
                                Excel_AI.ActiveSheet.Range(Chr(f) & colindex).Font.Color = ManifestKeyHolder.GetInt(289536)
                                i = i + ManifestKeyHolder.GetInt(289540)
                            Else
                                Excel_AI.ActiveSheet.Range(Chr(f) & colindex).Font.Color = RGB(ManifestKeyHolder.GetInt(289544), ManifestKeyHolder.GetInt(289548), ManifestKeyHolder.GetInt(289552))
                            End If
                        ElseIf Not MatchesSheetPattern(Trim(Excel_AI.ActiveSheet.Range(Chr(f) & colindex).Value)) Then
                            Excel_AI.ActiveSheet.Range(Chr(f) & colindex).Font.Color = ManifestKeyHolder.GetInt(289556)
                            i = i + ManifestKeyHolder.GetInt(289560)
                        Else
                            Excel_AI.ActiveSheet.Range(Chr(f) & colindex).Font.Color = RGB(ManifestKeyHolder.GetInt(289564), ManifestKeyHolder.GetInt(289568), ManifestKeyHolder.GetInt(289572))
                        End If
                    Next
                Next
            End If

            ' The looked-up message text, caption, buttons and icon are shown only when the total
            ' is above the threshold. The method then returns without reading which button the
            ' user pressed.
            If i > ManifestKeyHolder.GetInt(289592) Then
                Dim answer As DialogResult = MessageBox.Show(ManifestDataHolder.GetString2(49810), ManifestDataHolder.GetString2(49885), CType(ManifestKeyHolder.GetInt(289596), MessageBoxButtons), CType(ManifestKeyHolder.GetInt(289600), MessageBoxIcon))
                Return ManifestKeyHolder.GetInt(289604) <> 0
            End If

            ' This is reached only when the heading check passed and the error total did not
            ' exceed the threshold.
            Return ManifestKeyHolder.GetInt(289608) <> 0
        Catch ex As Exception
            ' Cells already recoloured before the exception keep their new colours. Any count
            ' gathered so far is discarded along with i.
            MessageBox.Show(ex.Message)
        End Try
    End Function
End Class
