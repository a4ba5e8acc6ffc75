' Builds worksheet "11100" of ExcelObj as a tangible-assets schedule. Base formatting comes from
' FormatReportSheet, after which localized Langno labels are laid over headings, asset rows and a
' styled B4 cell. Rows 11 to 20 also get text assembled per row, and column N gets note titles. A
' separate Excel instance can open a temporary workbook, whose used range is pasted in through the
' clipboard before the sheet is reformatted. Cell text is turned into short numeric code strings
' by matching trimmed, ASCII-normalized labels, and every path reports failures through Msg.err.
Imports Microsoft.Office.Interop
Partial Public Class Frm_TangibleAsstets
    Inherits System.Windows.Forms.Form

    Private Sub ApplyWorkbookFormatting()
        ' The title is shown here and again at the end, but an exception returns early, so only
        ' this first call happens on failure.
        PL.ShowTitle(595, Langno.lbl11040, Langno.lbl11046)
        Try
            ' Runs before the labels below because the labels must land on the already formatted
            ' sheet.
            FormatReportSheet() 'Normal Formating
            ExcelObj.Worksheets("11100").Range("C9").Value = Langno.lbl42368 'Gross Block Opening balance as at 01-04-2009
            ExcelObj.Worksheets("11100").Range("F9").Value = Langno.lbl42360 'Bought During the year
            ' Row 10 holds sub-headings under the row 9 headings. F10 takes the
            ' DateSoldOrDiscarded value, while I10 takes a fixed date label.
            ExcelObj.Worksheets("11100").Range("F10").Value = DateSoldOrDiscarded
            ExcelObj.Worksheets("11100").Range("I9").Value = Langno.lbl42447 'Sold/Discarded During the year
            ExcelObj.Worksheets("11100").Range("I10").Value = Langno.lbl42364 'Date
            ExcelObj.Worksheets("11100").Range("L9").Value = Langno.lbl42479 'Closing Balance As On 31,03,2010 
            ExcelObj.Worksheets("11100").Range("B11").Value = Langno.lbl42464 'Land
            ExcelObj.Worksheets("11100").Range("B12").Value = Langno.lbl42523 'Buildings
            ExcelObj.Worksheets("11100").Range("B13").Value = Langno.lbl42650 'Office Equiepments
            ExcelObj.Worksheets("11100").Range("B14").Value = Langno.lbl42527 'Furniture and Fixtures
            ExcelObj.Worksheets("11100").Range("B15").Value = Langno.lbl42531 'Plant and Machinery
            ExcelObj.Worksheets("11100").Range("B16").Value = Langno.lbl42535 'Computer
            ExcelObj.Worksheets("11100").Range("B17").Value = Langno.lbl42539 'Vehicles
            ExcelObj.Worksheets("11100").Range("B18").Value = Langno.lbl42543 'Intangible Assets
            ExcelObj.Worksheets("11100").Range("B19").Value = Langno.lbl615 'Others
            ExcelObj.Worksheets("11100").Range("B20").Value = Langno.lbl42568 'Total
            ' Rows 11 to 19 are the asset lines and get indent 3. Total row 20 is set apart with
            ' bold and a deeper indent of 6.
            ExcelObj.Worksheets("11100").Range("B11").Indent = 3
            ExcelObj.Worksheets("11100").Range("B12").Indent = 3
            ExcelObj.Worksheets("11100").Range("B13").Indent = 3
            ExcelObj.Worksheets("11100").Range("B14").Indent = 3
            ExcelObj.Worksheets("11100").Range("B15").Indent = 3
            ExcelObj.Worksheets("11100").Range("B16").Indent = 3
            ExcelObj.Worksheets("11100").Range("B17").Indent = 3
            ExcelObj.Worksheets("11100").Range("B18").Indent = 3
            ExcelObj.Worksheets("11100").Range("B19").Indent = 3
            ExcelObj.Worksheets("11100").Range("B20").Font.Bold = True
            ExcelObj.Worksheets("11100").Range("B20").Indent = 6
            With ExcelObj.Worksheets("11100")
                .Range("B4").Interior.Color = 49
                ' BorderAround takes line style, weight and colour. Here those are 1, 2 and black
                ' as an ARGB integer.
                .Range("B4").BorderAround(1, 2, System.Drawing.Color.Black.ToArgb)
                .Range("B4").VerticalAlignment = OWC11.XlVAlign.xlVAlignCenter
            End With
        Catch ex As Exception
            Msg.err()
            Return
        End Try
        PL.ShowTitle(595, Langno.lbl11040, Langno.lbl11046)
    End Sub
    ''' <summary>
    ''' Returns Nothing when no case matches, because str is never assigned. Select Case takes the
    ''' first matching Case. For example, text whose trimmed ASCII form equals that of
    ''' Langno.lbl42650, the label written to B13, returns "33".
    ''' </summary>
    Private Function NormalizeStatus(ByVal value As String) As String 'For getting Strings of Cell
        Dim str As String
        ' The input and every label pass through the same Trim and asciiString steps, so
        ' differences in surrounding spaces or in characters that asciiString normalizes do not
        ' stop a match.
        Select Case asciiString(Trim(value))

            Case asciiString(Trim(Langno.bonus))
                str = Langno.lbl42565
            Case asciiString(Trim(Langno.lbl42645))
                str = "32"
            Case asciiString(Trim(Langno.lbl42650))
                str = "33"
            Case asciiString(Trim(Langno.lbl42527))
                str = "34"
            Case asciiString(Trim(Langno.lbl42531))
                str = "35"
            Case asciiString(Trim(Langno.lbl42668))
                str = "36"
            Case asciiString(Trim(Langno.lbl42535))
                str = "37"
            Case asciiString(Trim(Langno.lbl42546))
                str = "38"
            Case asciiString(Trim(Langno.lbl42561))
                str = "39"
            Case asciiString(Trim(Langno.lbl42565))
                str = "40"
            Case asciiString(Trim(Langno.lbl42568))
                str = "41"
            Case asciiString(Trim(Langno.intngbl))
                str = "42"
            Case asciiString(Trim(Langno.nonintngbl))
                str = "43"
            Case asciiString(Trim(Langno.goodwilli))
                str = "44"
            Case asciiString(Trim(Langno.lbl42565))
                str = "45"

            Case Else
        End Select

        Return str
    End Function
    ''' <summary>
    ''' Fills each of rows 11 to 20 with text built from fragments joined to the row number. If
    ''' anything fails, the method shows the error through Msg.err and ends.
    ''' </summary>
    Private Sub FillReportHeaders(Optional ByVal ROW As Integer = 1)
        Try
            For x As Integer = 11 To 20
                ' Each fragment is followed by the current row number. For row 12, every row
                ' reference in the written text therefore points at row 12.
                ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(44533) & CStr(x)).Value = AppHelpers.ManifestDataHolder.GetString2(44177) & CStr(x) & AppHelpers.ManifestDataHolder.GetString2(44182) & CStr(x) & AppHelpers.ManifestDataHolder.GetString2(43792) & CStr(x) & AppHelpers.ManifestDataHolder.GetString2(62174) & CStr(x) & AppHelpers.ManifestDataHolder.GetString2(62179) & CStr(x) & AppHelpers.ManifestDataHolder.GetString2(62184) & CStr(x) & AppHelpers.ManifestDataHolder.GetString2(62189) & CStr(x) & AppHelpers.ManifestDataHolder.GetString2(44212) & CStr(x)
                ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(44548) & CStr(x)).Value = AppHelpers.ManifestDataHolder.GetString2(62194) & CStr(x) & AppHelpers.ManifestDataHolder.GetString2(62199) & CStr(x) & AppHelpers.ManifestDataHolder.GetString2(62204) & CStr(x) & AppHelpers.ManifestDataHolder.GetString2(62209) & CStr(x) & AppHelpers.ManifestDataHolder.GetString2(62214) & CStr(x)
                ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(3173) & CStr(x)).Value = AppHelpers.ManifestDataHolder.GetString2(62219) & CStr(x) & AppHelpers.ManifestDataHolder.GetString2(44245) & CStr(x) & AppHelpers.ManifestDataHolder.GetString2(44250) & CStr(x)
                ExcelObj.ActiveSheet.Range(AppHelpers.ManifestDataHolder.GetString2(44227) & CStr(x)).Value = AppHelpers.ManifestDataHolder.GetString2(44177) & CStr(x) & AppHelpers.ManifestDataHolder.GetString2(62224) & CStr(x) & AppHelpers.ManifestDataHolder.GetString2(44273) & CStr(x)
            Next
            ' These titles go to AxSpreadsheet1's active sheet, not ExcelObj, at fixed rows 4, 20,
            ' 46 and 78 of column N.
            AxSpreadsheet1.ActiveSheet.Range("N4").Value = Project.language.lblNote70
            AxSpreadsheet1.ActiveSheet.Range("N20").Value = Langno.lbl11050 '"GOODWILL ON CONSOLIDATION"
            AxSpreadsheet1.ActiveSheet.Range("N46").Value = Langno.lbl11124 '"OTHER NOTES ON ACCOUNTS"
            AxSpreadsheet1.ActiveSheet.Range("N78").Value = Langno.lbl1189 '"NOTE ON PRIOR PERIOD (ST)""

        Catch ex As Exception
            Msg.err()
        End Try

    End Sub

    Private Sub CopyUsedRangeFromWorkbook()
        Dim wb As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim ExcelBook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Try
            ' Starts a separate Excel process by late binding, so the source workbook is read
            ' outside ExcelObj.
            wb = CType(CreateObject("Excel.Application"), Excel.Application)
            ' The second argument of Workbooks.Open is UpdateLinks, so external links in Temp.xls
            ' are refreshed on open.
            ExcelBook = wb.Workbooks.Open(ApplicationPath & "\Temp.xls", True)
            Dim ExcelSh As Microsoft.Office.Interop.Excel.Worksheet = CType(ExcelBook.Sheets(1), Microsoft.Office.Interop.Excel.Worksheet)
            Dim Rw As Object
            ' Puts the first sheet's used range on the clipboard. The Paste calls below read it
            ' from there.
            Rw = ExcelSh.UsedRange.Copy

            ' When FLG.ts is set, the paste target comes from FLG.cc. Otherwise the data goes to
            ' sheet "11100" starting at B24.
            If FLG.ts Then
                ExcelObj.Paste(FLG.cc, False)
            Else
                ExcelObj.Worksheets("11100").Paste(ExcelObj.Worksheets("11100").Range("B24"), False)
            End If
            ' Reapplied because pasting brings in the source workbook's formatting.
            FormatReportSheet()
            ExcelBook.Close()
            ' Setting these to Nothing right after closing keeps the Catch block from closing or
            ' quitting them a second time.
            ExcelBook = Nothing
            wb.Quit()
            wb = Nothing
            ' The upper bound comes from XBRL.chklnt applied to the active sheet's used column
            ' count.
            For cnt As Integer = 9 To XBRL.chklnt(ExcelObj.ActiveSheet.usedrange.columns.count)
                If (cnt > 10) Then Exit For
                If cnt > 12 And cnt < 19 Then
                    ExcelObj.Worksheets("11100").Range("J" + Langno.lblst(16 + cnt) + ":K" + Langno.lblst(16 + cnt)).Copy(ExcelObj.Worksheets("11100").Range("J" + Langno.lblst(14 + cnt) + ":K" + Langno.lblst(14 + cnt)))
                    Dim str As String = CStr(ExcelObj.Worksheets("11100").Range("I" + Langno.lblst(14 + cnt)).Value)
                    str = asciiString(str)
                    ' Scrolls T1 into view so the cell that receives the code is visible.
                    ExcelObj.Worksheets("11100").ScrollIntoView(0, ExcelObj.Worksheets("11100").Range("T1").Top, ExcelObj.Worksheets("11100").Range("T1").Width, ExcelObj.Worksheets("11100").Range("T1").Height, False)

                    ExcelObj.Worksheets("11100").Range("T1").Value = NormalizeStatus(str)
                End If
            Next

        Catch ex As Exception
            MsgBox(Langno.rdgng + ex.Message)
            Msg.err()
            ' Closes without saving, then quits the Excel instance, so a failure does not leave
            ' the background process running.
            If ExcelBook IsNot Nothing Then ExcelBook.Close(False)
            If wb IsNot Nothing Then wb.Quit()
            Return
        End Try
    End Sub
End Class
