' Writes a four-row fixed-asset summary to the annexure table and lays out captions, styling and
' formulas on Excel sheets. WriteAssetSummary first finds six label positions in the year table of
' _assetDataSet. It then reads values at those positions from the final tables of _categoryData
' and _additionDataSet and inserts pairwise sums. FormatReport drives the sheet layout: it calls
' FormatHeaders, which styles the Excel_AI sheet and then calls FormatDataRows, and after that it
' labels and styles row 8 of the ExcelObj sheet. LookupCategory maps one caption to its column
' letter. The datasets and sheet objects are shared form fields and must be loaded before these
' methods run.
Partial Class FrmfixedassetsExcel3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Posts two PY rows and two CY rows to ANNEXURE_TABLES_DATA_LAYERWISE. Any exception ends the
    ''' method with a message, and rows already inserted stay in place.
    ''' </summary>
    Private Sub WriteAssetSummary()
        Try

            ' Each position is the LABEL_ID of the first row matching a filter constant in the
            ' year table. Val keeps only a leading number, so a non-numeric LABEL_ID becomes 0. A
            ' filter with no match throws at (0), and the catch below reports it before any insert
            ' runs.
            Dim Init_pos_Current_year As Integer = CInt(Val(_assetDataSet.Tables(ConstYear).Select(Global_Constants.Col118_Analysis3)(0)("LABEL_ID")))
            Dim Init_pos_prev_year As Integer = CInt(Val(_assetDataSet.Tables(ConstYear).Select(Global_Constants.Col119_Analysis3)(0)("LABEL_ID")))
            Dim gross_pos_Current_year As Integer = CInt(Val(_assetDataSet.Tables(ConstYear).Select(Global_Constants.Col120_Analysis3)(0)("LABEL_ID")))
            Dim gross_pos_prev_year As Integer = CInt(Val(_assetDataSet.Tables(ConstYear).Select(Global_Constants.Col121_Analysis3)(0)("LABEL_ID")))
            Dim add_row_pos As Integer = CInt(Val(_assetDataSet.Tables(ConstYear).Select(Global_Constants.Col122_Analysis3)(0)("LABEL_ID")))
            Dim dep_row_pos As Integer = CInt(Val(_assetDataSet.Tables(ConstYear).Select(Global_Constants.Col123_Analysis3)(0)("LABEL_ID")))

            Dim init_bal, gross_init_bal, addition_val, deletion_val, depreciation_amt_cy, depreciation_amt_py As Double

            init_bal = 0
            gross_init_bal = 0
            addition_val = 0
            deletion_val = 0
            depreciation_amt_cy = 0
            depreciation_amt_py = 0

            ' Every read follows one pattern: look up the final table by LABEL_ID, take COL_VAL of
            ' the first match, pass it through Clean and ParseCellValue, and fall back to 0 when
            ' no row has that label. A missing label therefore adds nothing to the sums below.
            If _categoryData.Tables(ConstFinal).Select("LABEL_ID=" & Init_pos_prev_year).Length > 0 Then
                init_bal = ParseCellValue(App.SessionState.Clean(_categoryData.Tables(ConstFinal).Select("LABEL_ID=" & Init_pos_prev_year)(0)("COL_VAL")))
            Else
                init_bal = 0
            End If

            If _categoryData.Tables(ConstFinal).Select("LABEL_ID=" & gross_pos_Current_year).Length > 0 Then
                gross_init_bal = ParseCellValue(App.SessionState.Clean(_categoryData.Tables(ConstFinal).Select("LABEL_ID=" & gross_pos_Current_year)(0)("COL_VAL")))
            Else
                gross_init_bal = 0
            End If

            If _categoryData.Tables(ConstFinal).Select("LABEL_ID=" & add_row_pos).Length > 0 Then
                depreciation_amt_cy = ParseCellValue(App.SessionState.Clean(_categoryData.Tables(ConstFinal).Select("LABEL_ID=" & add_row_pos)(0)("COL_VAL")))
            Else
                depreciation_amt_cy = 0
            End If

            If _categoryData.Tables(ConstFinal).Select("LABEL_ID=" & dep_row_pos).Length > 0 Then
                depreciation_amt_py = ParseCellValue(App.SessionState.Clean(_categoryData.Tables(ConstFinal).Select("LABEL_ID=" & dep_row_pos)(0)("COL_VAL")))
            Else
                depreciation_amt_py = 0
            End If

            ' From here the lookups switch to _additionDataSet but reuse the same label positions,
            ' so each CY row combines the same labels as its PY counterpart, only from the second
            ' dataset.
            If _additionDataSet.Tables(ConstFinal).Select("LABEL_ID=" & gross_pos_Current_year).Length > 0 Then
                deletion_val = ParseCellValue(App.SessionState.Clean(_additionDataSet.Tables(ConstFinal).Select("LABEL_ID=" & gross_pos_Current_year)(0)("COL_VAL")))
            Else
                deletion_val = 0
            End If

            If _additionDataSet.Tables(ConstFinal).Select("LABEL_ID=" & Init_pos_prev_year).Length > 0 Then
                addition_val = ParseCellValue(App.SessionState.Clean(_additionDataSet.Tables(ConstFinal).Select("LABEL_ID=" & Init_pos_prev_year)(0)("COL_VAL")))
            Else
                addition_val = 0
            End If

            Dim query As String = ""

            ' The PY row at gross_pos_prev_year stores the sum of the add_row_pos and dep_row_pos
            ' values from _categoryData; for example 1200 and 300 give COL_VAL 1500.
            query = "INSERT INTO ANNEXURE_TABLES_DATA_LAYERWISE (LOOK_ID, LABEL_ID, COL_VAL) VALUES ('PY', " & gross_pos_prev_year & ", " & (depreciation_amt_cy + depreciation_amt_py) & ")"
            ' The status text is shown only when the call reports no affected rows and
            ' ConnectionStatus is non-empty. Either a positive count or an empty status counts as
            ' success, and a failed insert does not stop the ones that follow.
            If Not (_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, query, App.AppSettings.ConnectionStatus, Nothing) > 0 Or App.AppSettings.ConnectionStatus = "") Then
                MessageBox.Show(App.AppSettings.ConnectionStatus)
            End If

            ' The PY row at Init_pos_Current_year adds the Init_pos_prev_year and
            ' gross_pos_Current_year values from _categoryData; for example 5000 plus 800 gives
            ' 5800.
            query = "INSERT INTO ANNEXURE_TABLES_DATA_LAYERWISE (LOOK_ID, LABEL_ID, COL_VAL) VALUES ('PY', " & Init_pos_Current_year & ", " & (init_bal + gross_init_bal) & ")"
            If Not (_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, query, App.AppSettings.ConnectionStatus, Nothing) > 0 Or App.AppSettings.ConnectionStatus = "") Then
                MessageBox.Show(App.AppSettings.ConnectionStatus)
            End If

            ' Uses the same label id and the same two source labels as the previous insert, but
            ' read from _additionDataSet, so the two rows differ only in LOOK_ID and source
            ' dataset.
            query = "INSERT INTO ANNEXURE_TABLES_DATA_LAYERWISE (LOOK_ID, LABEL_ID, COL_VAL) VALUES ('CY', " & Init_pos_Current_year & ", " & (addition_val + deletion_val) & ")"
            If Not (_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, query, App.AppSettings.ConnectionStatus, Nothing) > 0 Or App.AppSettings.ConnectionStatus = "") Then
                MessageBox.Show(App.AppSettings.ConnectionStatus)
            End If

            ' The two depreciation variables are reloaded here because their _categoryData values
            ' were already used by the first insert. From this point on they hold _additionDataSet
            ' values.
            If _additionDataSet.Tables(ConstFinal).Select("LABEL_ID=" & add_row_pos).Length > 0 Then
                depreciation_amt_cy = ParseCellValue(App.SessionState.Clean(_additionDataSet.Tables(ConstFinal).Select("LABEL_ID=" & add_row_pos)(0)("COL_VAL")))
            Else
                depreciation_amt_cy = 0
            End If

            If _additionDataSet.Tables(ConstFinal).Select("LABEL_ID=" & dep_row_pos).Length > 0 Then
                depreciation_amt_py = ParseCellValue(App.SessionState.Clean(_additionDataSet.Tables(ConstFinal).Select("LABEL_ID=" & dep_row_pos)(0)("COL_VAL")))
            Else
                depreciation_amt_py = 0
            End If

            ' Mirrors the first insert with LOOK_ID CY and the reloaded values, so both years
            ' share LABEL_ID gross_pos_prev_year.
            query = "INSERT INTO ANNEXURE_TABLES_DATA_LAYERWISE (LOOK_ID, LABEL_ID, COL_VAL) VALUES ('CY', " & gross_pos_prev_year & ", " & (depreciation_amt_cy + depreciation_amt_py) & ")"
            If Not (_remoteServer.ExecuteNonQueryNew(App.AppSettings.Connection, query, App.AppSettings.ConnectionStatus, Nothing) > 0 Or App.AppSettings.ConnectionStatus = "") Then
                MessageBox.Show(App.AppSettings.ConnectionStatus)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Labels row 8 of the Excel_AI active sheet, sizes rows, styles the block B8:G14, hides
    ''' gridlines and column headings, and unfreezes panes. It finishes by writing the G-column
    ''' formulas through FormatDataRows, so a caller gets both steps from one call.
    ''' </summary>
    Private Sub FormatHeaders()

        'Changing the Column Names.
        Excel_AI.ActiveSheet.Range("B" & 8).Value = " Sl. No."
        Excel_AI.ActiveSheet.Range("C" & 8).Value = "Particulars"
        ' Only these four captions go through UpperCaseConverter; the first two are written as
        ' given.
        Excel_AI.ActiveSheet.Range("D" & 8).Value = App.UpperCaseConverter.ToUpper("Previous Year")
        Excel_AI.ActiveSheet.Range("E" & 8).Value = App.UpperCaseConverter.ToUpper("Current Year")
        Excel_AI.ActiveSheet.Range("F" & 8).Value = App.UpperCaseConverter.ToUpper("Note No.")
        Excel_AI.ActiveSheet.Range("G" & 8).Value = App.UpperCaseConverter.ToUpper("Reference")

        Dim i As Integer

        ' Rows 14 to 21 get height 40. Row 14 is then reset to 30 by the block setting below,
        ' because that range covers rows 8 to 14 and runs later; rows 15 to 21 keep 40.
        For i = 14 To 21
            Excel_AI.ActiveSheet.Rows(i).RowHeight = 40
        Next i

        'Changing the Background Color of the Header Cells.
        With Excel_AI.ActiveSheet.Range("B8", "G14").Interior
            .Color = "#B8CCE4"
        End With
        With Excel_AI.ActiveSheet.Range("B8", "G14").Font
            .Name = "Book Antiqua"
            .Size = 8
            .Color = "Black"
        End With
        Excel_AI.ActiveSheet.Range("B8", "G14").RowHeight = 30
        With Excel_AI.ActiveSheet.Range("B8", "G14").Borders
            .Color = RGB(0, 0, 0)
        End With
        Excel_AI.ActiveSheet.Range("B8", "G14").VerticalAlignment = OWC11.XlVAlign.xlVAlignCenter

        Excel_AI.ActiveWindow.DisplayGridlines = False
        Excel_AI.ActiveWindow.DisplayColumnHeadings = False
        Excel_AI.ActiveWindow.FreezePanes = False

        ' Called last so that its Arial font on G9:G30 overrides the Book Antiqua font just
        ' applied to G9:G14.
        FormatDataRows()

    End Sub

    ''' <summary>
    ''' Writes a formula into G9 through G30 that adds columns C and D and subtracts column E on the
    ''' same row; for example, row 9 receives =C9+D9-E9. Row 8 is not touched, so the G8 caption
    ''' stays.
    ''' </summary>
    Private Sub FormatDataRows()
        For i As Integer = 9 To 30
            Excel_AI.ActiveSheet.Range("G" & i).Formula = "=C" & i & "+D" & i & "-E" & i
            Excel_AI.ActiveSheet.Range("G" & i).Font.Name = "Arial"
        Next
    End Sub

    ''' <summary>
    ''' Runs FormatHeaders on Excel_AI first, then labels and styles row 8, columns B to Y, on
    ''' ExcelObj. The empty catch means an exception from either part ends the method without notice
    ''' and leaves the later cells unwritten.
    ''' </summary>
    Private Sub FormatReport()
        Try

            FormatHeaders()

            'Changing the Column Names.
            ExcelObj.ActiveSheet.Range("B" & 8).Value = " Sl. No."
            ExcelObj.ActiveSheet.Range("C" & 8).Value = "Asset Category"
            ExcelObj.ActiveSheet.Range("D" & 8).Value = "Country of Origin"
            ExcelObj.ActiveSheet.Range("E" & 8).Value = "Rate of Depreciation"
            ExcelObj.ActiveSheet.Range("F" & 8).Value = "Useful Life (years)"
            ExcelObj.ActiveSheet.Range("G" & 8).Value = "Method used for asset"
            ExcelObj.ActiveSheet.Range("H" & 8).Value = "Asset class name"
            ExcelObj.ActiveSheet.Range("I" & 8).Value = "Adequacy of Impairment Policy"
            ExcelObj.ActiveSheet.Range("J" & 8).Value = "Any event during the year indicating impairment of assets"
            ExcelObj.ActiveSheet.Range("K" & 8).Value = "Amount of impairment during the year"
            ExcelObj.ActiveSheet.Range("L" & 8).Value = "Gross value of asset"
            ExcelObj.ActiveSheet.Range("M" & 8).Value = "Accumulated Depreciation"
            ExcelObj.ActiveSheet.Range("N" & 8).Value = "Net Block (G6-G7)"
            ExcelObj.ActiveSheet.Range("O" & 8).Value = "Additions during the year"
            ExcelObj.ActiveSheet.Range("P" & 8).Value = "Remarks"
            ' Wrapping applies to the whole P column, so remark text in data rows wraps as well as
            ' the caption.
            ExcelObj.ActiveSheet.Range("P" & 8).EntireColumn.WrapText = True
            ExcelObj.ActiveSheet.Range("Q" & 8).Value = "Useful Life (years)"
            ExcelObj.ActiveSheet.Range("R" & 8).Value = "Asset class name"
            ExcelObj.ActiveSheet.Range("S" & 8).Value = "Deletions during the year"
            ExcelObj.ActiveSheet.Range("T" & 8).Value = "Depreciation for the year"
            ExcelObj.ActiveSheet.Range("U" & 8).Value = "Opening Balance"
            ExcelObj.ActiveSheet.Range("V" & 8).Value = "Closing Balance"
            ExcelObj.ActiveSheet.Range("W" & 8).Value = "Written Down Value"
            ExcelObj.ActiveSheet.Range("X" & 8).Value = "Date of Acquisition"
            ExcelObj.ActiveSheet.Range("Y" & 8).Value = "Amount of impairment during the year"

            'Changing the Background Color of the Header Cells.
            With ExcelObj.ActiveSheet.Range("B8", "Y8").Interior
                .Color = "#B8CCE4"
            End With
            With ExcelObj.ActiveSheet.Range("B8", "Y8").Font
                .Name = "Book Antiqua"
                .Size = 8
                .Color = "Black"
            End With
            ExcelObj.ActiveSheet.Range("B8", "Y8").RowHeight = 30
            With ExcelObj.ActiveSheet.Range("B8", "Y8").Borders
                .Color = RGB(0, 0, 0)
            End With
            ExcelObj.ActiveSheet.Range("B8", "Y8").VerticalAlignment = OWC11.XlVAlign.xlVAlignCenter

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Returns the column letter "E" when the converted text equals the column E caption set in
    ''' FormatReport. For any other input, strCommname is never assigned and the function returns
    ''' Nothing.
    ''' </summary>
    Private Function LookupCategory(comments As String) As String
        Dim strCommname As String

        Dim cmnts As String = CStr(App.UpperCaseConverter.ToUpper(comments))
        If cmnts = "Rate of Depreciation" Then
            strCommname = "E"
        End If
        LookupCategory = strCommname
    End Function

End Class
