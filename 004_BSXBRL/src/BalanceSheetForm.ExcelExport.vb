' Builds a two-sheet Excel workbook through Excel COM automation from the form's two tree grids
' and the assets and liabilities text boxes, saves it to the given path and leaves Excel visible.
' Each sheet gets a three-row heading, the two trees side by side from row 5, a block written by
' Function_Fund, an imbalance line and grand totals, and then one detail section per queued node.
' Both sheets share one layout; OnFormChangeClick runs between them, so the second sheet reads the
' trees as they stand after that call. On any exception the workbook is closed unsaved and Excel
' is quit.
Imports Microsoft.Office.Interop
Imports AdvancedDataGridView

Partial Public Class BalanceSheetForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the workbook to path through SaveAs once both sheets are filled; no file is written
    ''' if any step before that throws.
    ''' </summary>
    Private Sub ExportToExcel(ByVal e As ListView, ByVal path As String)
        ' Second-level nodes that have children of their own, keyed by Tag; each is expanded into
        ' a detail section after the grand totals, in Hashtable enumeration order rather than tree
        ' order.
        Dim banks As Hashtable
        Dim excelApp As Excel.Application
        Dim ss As Excel.Workbook
        Dim sss As Excel.Worksheet
        ' Row cursor for the current sheet; every write is placed relative to it.
        Dim n As Integer
        ' Row after the left tree, kept so the shared blocks start below whichever tree is longer.
        Dim leftEnd As Integer
        ' Assets minus liabilities; its sign picks which side gets the imbalance line.
        Dim zz As Double
        Dim srow As Excel.Range
        Dim aak As TreeGridNode

        Try
            ' Progress is reported on a 0 to 100 scale: 10 at start, 50 before the second sheet.
            App.SessionState.BeginWait(0, 100)
            App.SessionState.ToStr("Creating Excel file...", 10, 100)
            ' When _openType is 1 the form's change handler runs before the first sheet, and it
            ' runs again before the second, so each sheet reads the trees after a different number
            ' of calls.
            If _openType = 1 Then
                Call OnFormChangeClick(Nothing, Nothing)
            End If
            banks = New Hashtable()
            excelApp = New Excel.Application()
            ss = Nothing
            sss = Nothing
            ' Two sheets are requested because Worksheets(1) and Worksheets(2) are both filled
            ' below.
            excelApp.SheetsInNewWorkbook = 2
            ss = excelApp.Workbooks.Add()
            ' excelApp.Worksheets refers to the active workbook, which is the one just added.
            sss = excelApp.Worksheets(1)
            sss.Select()
            ' B1 to D1 is merged so the title spans the left tree's columns.
            sss.Range("B1:D1").Merge(False)

            ' _openType 1 gives English headings; any other value gives the same three labels in
            ' the other language.
            If _openType = 1 Then
                sss.Range("B1").Value = "RECORD GUIDE"
                sss.Range("B2").Value = "Request Code"
                sss.Range("B3").Value = "Company"
            Else
                sss.Range("B1").Value = "راهنمای ثبت"
                sss.Range("B2").Value = "کد درخواست: "
                sss.Range("B3").Value = "شرکت: "
            End If
            srow = sss.Range("B1")
            SetRangeAlignmentLeft(srow)
            srow = sss.Range("B1")
            SetRangeBold(srow)
            sss.Range("E2").Merge(False)
            sss.Range("E3").Merge(False)
            srow = sss.Range("B2")
            SetRangeBackground(srow)
            srow = sss.Range("B3")
            SetRangeBackground(srow)
            srow = sss.Range("B2")
            SetRangeAlignmentLeft(srow)
            srow = sss.Range("B3")
            SetRangeAlignmentLeft(srow)
            srow = sss.Range("E3")
            SetRangeBold(srow)
            srow = sss.Range("E2")
            SetRangeBold(srow)

            ' Rows 1 to 3 hold the heading and row 4 stays blank, so the trees start at row 5.
            n = 5
            ' Only top-level nodes with a non-empty first cell are written. Example: a node with
            ' three children starting at row 5 puts its name in B5, the children in B6 to B8 with
            ' their Cells(4) amounts in C6 to C8, and its Cells(10) total in D8; n ends at 11,
            ' leaving rows 9 and 10 blank.
            For Each noduser As TreeGridNode In TreeGridView2.Nodes
                If CStr(noduser.Cells(0).Value) <> "" Then
                    sss.Range("B" & n).Value = noduser.Cells(1).Value
                    n = n + 1
                    For Each bank As TreeGridNode In noduser.Nodes
                        sss.Range("B" & n).Value = bank.Cells(1).Value
                        srow = sss.Range("B" & n & ":I" & n)
                        SetRangeIndent(srow)
                        srow = sss.Range("B" & n & ":I" & n)
                        FormatLeafRow(srow, bank)
                        If noduser.Nodes.Count > 0 Then
                            sss.Range("C" & n).Value = bank.Cells(4).Value
                        End If
                        ' A child that has its own children is queued for a detail section later
                        ' on this sheet.
                        If bank.Nodes.Count > 0 Then
                            ' Hashtable.Add throws on a duplicate or Nothing Tag. The Catch
                            ' below reports that, and the export stops with no file saved.
                            banks.Add(bank.Tag, bank)
                        End If
                        n = n + 1
                    Next
                    ' The last child's amount is underlined and the group total beside it is
                    ' bolded, so the total reads as the sum of the column above it.
                    If noduser.Nodes.Count > 0 Then
                        If noduser.Nodes.Count > 0 Then
                            srow = sss.Range("C" & n - 1)
                            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
                        End If
                        srow = sss.Range("D" & n - 1)
                        SetRangeBold(srow)
                    End If
                    ' With no children, n - 1 is the group's own title row, so the total lands
                    ' beside the title instead.
                    sss.Range("D" & n - 1).Value = noduser.Cells(10).Value
                    n = n + 2
                End If
            Next

            ' Both trees start at row 5: the left tree in B-D, the right tree in F-H. After this
            ' loop n holds the row after the longer of the two trees, and every block below is
            ' placed from it.
            leftEnd = n
            ' The right tree restarts at row 5 so both trees sit side by side, using F to H in
            ' place of B to D.
            n = 5
            For Each noduser As TreeGridNode In TreeGridView1.Nodes
                If CStr(noduser.Cells(0).Value) <> "" Then
                    sss.Range("F" & n).Value = noduser.Cells(1).Value
                    n = n + 1
                    For Each bank As TreeGridNode In noduser.Nodes
                        sss.Range("F" & n).Value = bank.Cells(1).Value
                        srow = sss.Range("F" & n)
                        SetRangeIndent(srow)
                        ' The right tree's span runs F to L, four columns to the right of the left
                        ' tree's B to I.
                        srow = sss.Range("F" & n & ":L" & n)
                        FormatLeafRow(srow, bank)
                        If noduser.Nodes.Count > 0 Then
                            sss.Range("G" & n).Value = bank.Cells(4).Value
                        End If
                        If bank.Nodes.Count > 0 Then
                            ' Tags share one table with the left tree, so a Tag found in both
                            ' trees reaches the Catch below.
                            banks.Add(bank.Tag, bank)
                        End If
                        n = n + 1
                    Next
                    If noduser.Nodes.Count > 0 Then
                        If noduser.Nodes.Count > 0 Then
                            srow = sss.Range("G" & n - 1)
                            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
                        End If
                        srow = sss.Range("H" & n - 1)
                        SetRangeBold(srow)
                    End If
                    sss.Range("H" & n - 1).Value = noduser.Cells(10).Value
                    n = n + 2
                End If
            Next

            ' Example: the left tree ends with n at 20 and the right at 14, so every block below
            ' starts from 20.
            n = Math.Max(n, leftEnd)
            ' Function_Fund is given row n + 1 and the sheet; the underlines that follow sit at
            ' fixed offsets from the same n.
            Call Function_Fund(n + 1, sss)
            srow = sss.Range("D" & n + 2)
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
            srow = sss.Range("D" & n + 4)
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
            srow = sss.Range("D" & n + 6)
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
            srow = sss.Range("D" & n + 8)
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
            srow = sss.Range("H" & n + 10)
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
            srow = sss.Range("C" & n + 12)
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)

            ' CDbl throws on text that is not a number, which ends the export through the Catch.
            ' Example: assets 1200 and liabilities 1000 give 200, written in D at n + 17 under a
            ' left-side label, with 1200 as both totals; assets 900 give -100, written as 100 in H
            ' under a right-side label, with 1000 as both totals.
            zz = CDbl(txt_Assets.Text) - CDbl(txt_Liabilities.Text)
            ' Both totals always show the larger of the two inputs, so the two sides balance once
            ' the imbalance line is added to the smaller side.
            If zz > 0 Then
                If _openType = 1 Then
                    sss.Range("B" & n + 16).Value = "Non-Integrated institutions Accumulated Loss"
                Else
                    sss.Range("B" & n + 16).Value = "زیان انباشته شرکتهای غیرتلفیقی"
                End If
                sss.Range("D" & n + 17).Value = zz
                srow = sss.Range("B" & n + 16)
                SetRangeWrapText(srow)
                srow = sss.Range("B" & n + 16)
                SetRangeBold(srow)
                srow = sss.Range("D" & n + 17)
                SetRangeBold(srow)
                ' The totals are copied as the text box strings, not as the computed zz.
                sss.Range("D" & n + 20).Value = txt_Assets.Text
                sss.Range("H" & n + 20).Value = txt_Assets.Text
            ElseIf zz < 0 Then
                If _openType = 1 Then
                    sss.Range("F" & n + 16).Value = "Non-Integrated institutions Subsequent Profit"
                Else
                    sss.Range("F" & n + 16).Value = "سود تحقق نیافته (سود مورد انتظار) شرکتهای غیرتلفیقی"
                End If
                sss.Range("H" & n + 17).Value = Math.Abs(zz)
                srow = sss.Range("F" & n + 16)
                SetRangeWrapText(srow)
                srow = sss.Range("F" & n + 16)
                SetRangeBold(srow)
                srow = sss.Range("H" & n + 17)
                SetRangeBold(srow)
                sss.Range("D" & n + 20).Value = txt_Liabilities.Text
                sss.Range("H" & n + 20).Value = txt_Liabilities.Text
            Else
                sss.Range("D" & n + 20).Value = txt_Liabilities.Text
                sss.Range("H" & n + 20).Value = txt_Liabilities.Text
            End If
            srow = sss.Range("H" & n + 20)
            SetRangeBold(srow)
            srow = sss.Range("D" & n + 20)
            SetRangeBold(srow)
            srow = sss.Range("D" & n + 20)
            ' Grand totals get a thin top border and a thick double bottom border, marking them as
            ' final totals.
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeTop, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
            srow = sss.Range("D" & n + 20)
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlDouble, Excel.XlBorderWeight.xlThick)
            srow = sss.Range("H" & n + 20)
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeTop, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
            srow = sss.Range("H" & n + 20)
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlDouble, Excel.XlBorderWeight.xlThick)
            ' Row n + 21 stays blank and the detail sections start at n + 22.
            n = n + 22

            ' Each queued node gets a bold heading from Cells(2) in B, then its rows from
            ' ExportNodes starting at the row below.
            For Each aak In banks.Values
                sss.Range("B" & n).Value = aak.Cells(2).Value
                srow = sss.Range("B" & n)
                SetRangeBold(srow)
                n = n + 1
                Call ExportNodes(aak, sss, n)
                ' The node's Cells(5) total goes in D at row n as it stands after ExportNodes; the
                ' border on n - 1 underlines the row just above it.
                sss.Range("D" & n).Value = aak.Cells(5).Value
                srow = sss.Range("D" & n - 1)
                SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
                srow = sss.Range("D" & n)
                SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlDouble, Excel.XlBorderWeight.xlThick)
                srow = sss.Range("D" & n)
                SetRangeBold(srow)
                ' One blank row separates consecutive detail sections.
                n = n + 2
            Next

            ' A fresh table is needed because the second sheet re-queues the same nodes, and
            ' adding a Tag already present would throw.
            banks = New Hashtable()
            App.SessionState.ToStr("Creating second sheet...", 50, 100)
            ' This call runs whatever _openType is, so the second sheet always reads the trees
            ' after one more call than the first.
            Call OnFormChangeClick(Nothing, Nothing)

            ' Every step from here to the save repeats the first sheet's layout on the second
            ' worksheet.
            sss = excelApp.Worksheets(2)
            sss.Select()
            sss.Range("B1:D1").Merge(False)

            If _openType = 1 Then
                sss.Range("B1").Value = "RECORD GUIDE"
                sss.Range("B2").Value = "Request Code"
                sss.Range("B3").Value = "Company"
            Else
                sss.Range("B1").Value = "راهنمای ثبت"
                sss.Range("B2").Value = "کد درخواست: "
                sss.Range("B3").Value = "شرکت: "
            End If
            srow = sss.Range("B1")
            SetRangeAlignmentLeft(srow)
            srow = sss.Range("B1")
            SetRangeBold(srow)
            sss.Range("E2").Merge(False)
            sss.Range("E3").Merge(False)
            srow = sss.Range("B2")
            SetRangeBackground(srow)
            srow = sss.Range("B3")
            SetRangeBackground(srow)
            srow = sss.Range("B2")
            SetRangeAlignmentLeft(srow)
            srow = sss.Range("B3")
            SetRangeAlignmentLeft(srow)
            srow = sss.Range("E3")
            SetRangeBold(srow)
            srow = sss.Range("E2")
            SetRangeBold(srow)

            ' The left tree again starts at row 5 in B to D, with the same group spacing and total
            ' placement as on the first sheet.
            n = 5
            For Each noduser As TreeGridNode In TreeGridView2.Nodes
                If CStr(noduser.Cells(0).Value) <> "" Then
                    sss.Range("B" & n).Value = noduser.Cells(1).Value
                    n = n + 1
                    For Each bank As TreeGridNode In noduser.Nodes
                        sss.Range("B" & n).Value = bank.Cells(1).Value
                        srow = sss.Range("B" & n & ":I" & n)
                        SetRangeIndent(srow)
                        srow = sss.Range("B" & n & ":I" & n)
                        FormatLeafRow(srow, bank)
                        If noduser.Nodes.Count > 0 Then
                            sss.Range("C" & n).Value = bank.Cells(4).Value
                        End If
                        If bank.Nodes.Count > 0 Then
                            banks.Add(bank.Tag, bank)
                        End If
                        n = n + 1
                    Next
                    If noduser.Nodes.Count > 0 Then
                        If noduser.Nodes.Count > 0 Then
                            srow = sss.Range("C" & n - 1)
                            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
                        End If
                        srow = sss.Range("D" & n - 1)
                        SetRangeBold(srow)
                    End If
                    sss.Range("D" & n - 1).Value = noduser.Cells(10).Value
                    n = n + 2
                End If
            Next

            ' As on the first sheet, leftEnd keeps the longer tree's end row for the shared
            ' blocks.
            leftEnd = n
            n = 5
            For Each noduser As TreeGridNode In TreeGridView1.Nodes
                If CStr(noduser.Cells(0).Value) <> "" Then
                    sss.Range("F" & n).Value = noduser.Cells(1).Value
                    n = n + 1
                    For Each bank As TreeGridNode In noduser.Nodes
                        sss.Range("F" & n).Value = bank.Cells(1).Value
                        srow = sss.Range("F" & n)
                        SetRangeIndent(srow)
                        srow = sss.Range("F" & n & ":L" & n)
                        FormatLeafRow(srow, bank)
                        If noduser.Nodes.Count > 0 Then
                            sss.Range("G" & n).Value = bank.Cells(4).Value
                        End If
                        If bank.Nodes.Count > 0 Then
                            banks.Add(bank.Tag, bank)
                        End If
                        n = n + 1
                    Next
                    If noduser.Nodes.Count > 0 Then
                        If noduser.Nodes.Count > 0 Then
                            srow = sss.Range("G" & n - 1)
                            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
                        End If
                        srow = sss.Range("H" & n - 1)
                        SetRangeBold(srow)
                    End If
                    sss.Range("H" & n - 1).Value = noduser.Cells(10).Value
                    n = n + 2
                End If
            Next

            ' The Function_Fund block, underlines and totals below use the same offsets from n as
            ' on the first sheet.
            n = Math.Max(n, leftEnd)
            Call Function_Fund(n + 1, sss)
            srow = sss.Range("D" & n + 2)
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
            srow = sss.Range("D" & n + 4)
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
            srow = sss.Range("D" & n + 6)
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
            srow = sss.Range("D" & n + 8)
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
            srow = sss.Range("H" & n + 10)
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
            srow = sss.Range("C" & n + 12)
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)

            ' Recomputed from the text boxes, so any change made by the change handler shows up
            ' here.
            zz = CDbl(txt_Assets.Text) - CDbl(txt_Liabilities.Text)
            If zz > 0 Then
                If _openType = 1 Then
                    sss.Range("B" & n + 16).Value = "Non-Integrated institutions Accumulated Loss"
                Else
                    sss.Range("B" & n + 16).Value = "زیان انباشته شرکتهای غیرتلفیقی"
                End If
                sss.Range("D" & n + 17).Value = zz
                srow = sss.Range("B" & n + 16)
                SetRangeWrapText(srow)
                srow = sss.Range("B" & n + 16)
                SetRangeBold(srow)
                srow = sss.Range("D" & n + 17)
                SetRangeBold(srow)
                sss.Range("D" & n + 20).Value = txt_Assets.Text
                sss.Range("H" & n + 20).Value = txt_Assets.Text
            ElseIf zz < 0 Then
                If _openType = 1 Then
                    sss.Range("F" & n + 16).Value = "Non-Integrated institutions Subsequent Profit"
                Else
                    sss.Range("F" & n + 16).Value = "سود تحقق نیافته (سود مورد انتظار) شرکتهای غیرتلفیقی"
                End If
                sss.Range("H" & n + 17).Value = Math.Abs(zz)
                srow = sss.Range("F" & n + 16)
                SetRangeWrapText(srow)
                srow = sss.Range("F" & n + 16)
                SetRangeBold(srow)
                srow = sss.Range("H" & n + 17)
                SetRangeBold(srow)
                sss.Range("D" & n + 20).Value = txt_Liabilities.Text
                sss.Range("H" & n + 20).Value = txt_Liabilities.Text
            Else
                sss.Range("D" & n + 20).Value = txt_Liabilities.Text
                sss.Range("H" & n + 20).Value = txt_Liabilities.Text
            End If
            srow = sss.Range("H" & n + 20)
            SetRangeBold(srow)
            srow = sss.Range("D" & n + 20)
            SetRangeBold(srow)
            srow = sss.Range("D" & n + 20)
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeTop, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
            srow = sss.Range("D" & n + 20)
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlDouble, Excel.XlBorderWeight.xlThick)
            srow = sss.Range("H" & n + 20)
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeTop, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
            srow = sss.Range("H" & n + 20)
            SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlDouble, Excel.XlBorderWeight.xlThick)
            ' The same blank row separates the grand totals from the detail sections.
            n = n + 22

            ' The detail sections use the second table, filled while writing this sheet's trees.
            For Each ot As TreeGridNode In banks.Values
                sss.Range("B" & n).Value = ot.Cells(2).Value
                srow = sss.Range("B" & n)
                SetRangeBold(srow)
                n = n + 1
                Call ExportNodes(ot, sss, n)
                sss.Range("D" & n).Value = ot.Cells(5).Value
                srow = sss.Range("D" & n - 1)
                SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlContinuous, Excel.XlBorderWeight.xlThin)
                srow = sss.Range("D" & n)
                SetRangeBorder(srow, Excel.XlBordersIndex.xlEdgeBottom, Excel.XlLineStyle.xlDouble, Excel.XlBorderWeight.xlThick)
                srow = sss.Range("D" & n)
                SetRangeBold(srow)
                n = n + 2
            Next

            ' The first sheet is reselected and activated so the saved workbook opens on it.
            ss.Worksheets(1).Select()
            ss.Worksheets(1).Activate()
            ' The optional SaveAs arguments are omitted so Excel uses its defaults; only the path
            ' and access mode are given.
            ss.SaveAs(path, , , , , , Excel.XlSaveAsAccessMode.xlNoChange)
            App.SessionState.EndWait()
            ' On success Excel stays open and visible for the user; only the error path quits it.
            ss.Application.Visible = True
        Catch ex As Exception
            ' The unsaved workbook is closed, Excel quit and the COM reference released, so no
            ' hidden Excel process is left behind.
            If excelApp IsNot Nothing Then
                If ss IsNot Nothing Then ss.Close(False)
                excelApp.Quit()
                System.Runtime.InteropServices.Marshal.ReleaseComObject(excelApp)
            End If
            ' The error text is shown to the user as the only report.
            MessageBox.Show(ex.Message)
        End Try
        ' Runs after both the success path and the Catch, so the wait state also ends after an
        ' error.
        App.SessionState.EndWait()
    End Sub

End Class
