' Loads a spreadsheet into the embedded AxSpreadsheet1 control and then picks which note sheet
' WebCombo1 shows. The button handler LoadSheet uses the master workbook in the temp folder,
' refreshed from the main template, when it exists. Otherwise it calls LoadExcelFile, which asks
' the user for an .xlsx file. LoadExcelFile first has Excel re-save the chosen file as a temp copy
' that the control loads by URL; if any step of that fails, it reopens the file in Excel and
' copies each worksheet across through the clipboard. Both routes share the _fileSelected flag and
' the wait form held in App.AppSettings, and LoadSheet reads both after loading.
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class frm_TagNotes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns at once when the dialog is cancelled, leaving _fileSelected False and showing no
    ''' wait form. On every other path the last two statements unprotect the active sheet and close
    ''' the wait form, even when both load routes failed.
    ''' </summary>
    Private Sub LoadExcelFile()
        Dim xlApp As New Microsoft.Office.Interop.Excel.Application()
        Dim xlWorkbook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim xlWorksheets As Microsoft.Office.Interop.Excel.Sheets
        Dim tmpfnm As String = ""
        Dim iCnt As Integer
        Dim j As Integer
        Dim xlRange As Microsoft.Office.Interop.Excel.Range
        Try
            Dim fnm As OpenFileDialog = New OpenFileDialog()
            fnm.DefaultExt = ".xlsx"
            fnm.Filter = "XLSX Files|*.xlsx"
            Dim fn22 As String = ""
            If fnm.ShowDialog() = DialogResult.OK Then
                fn22 = fnm.FileName
                tmpfnm = fn22
                _fileSelected = True
            Else
                _fileSelected = False
                Exit Sub
            End If

            App.AppSettings.WaitForm = New frm_wait
            App.AppSettings.WaitForm.Show()
            App.AppSettings.WaitForm.Refresh()
            My.Application.DoEvents()
            ' Protection on the active sheet is switched on for the load and switched off again at
            ' the end of the method.
            AxSpreadsheet1.ActiveSheet.Protection.Enabled = True
            xlWorkbook = xlApp.Workbooks.Open(fn22)

            Dim xlSaveFileName As String
            Try
                ' Any earlier temp copy is removed before SaveAs writes a new one; a failed delete
                ' is ignored here.
                If File.Exists(mdl.mdlPublic.TempDBFilePath & "FMole_Note.xlsx") Then
                    File.Delete(mdl.mdlPublic.TempDBFilePath & "FMole_Note.xlsx")
                End If
            Catch ex As Exception

            End Try
            ' Excel writes the chosen workbook to the temp path in xlWorkbookNormal format; any
            ' exception from here up to the XMLURL assignment sends control to the clipboard
            ' fallback below.
            xlWorkbook.SaveAs(mdl.mdlPublic.TempDBFilePath & "FMole_Note.xlsx",
                              Microsoft.Office.Interop.Excel.XlFileFormat.xlWorkbookNormal,
                                Type.Missing, Type.Missing, Type.Missing, Type.Missing,
                                Microsoft.Office.Interop.Excel.XlSaveAsAccessMode.xlNoChange,
                                Type.Missing, Type.Missing, Type.Missing, Type.Missing,
                                Type.Missing)
            ' The workbook is closed, Excel is quit and both COM objects are released before the
            ' control reads the copy, so this Excel instance is done with the file.
            CType(xlWorkbook, Microsoft.Office.Interop.Excel._Workbook).Close([Type].Missing, [Type].Missing, [Type].Missing)
            xlApp.Quit()
            Marshal.ReleaseComObject(xlWorkbook)
            Marshal.ReleaseComObject(xlApp)
            xlWorkbook = Nothing
            xlApp = Nothing

            xlSaveFileName = mdl.mdlPublic.TempDBFilePath & "FMole_Note.xlsx"
            ' Setting XMLURL makes the control load the temp copy, which is deleted right after; a
            ' failed delete is only reported to the user and does not start the fallback.
            AxSpreadsheet1.XMLURL = xlSaveFileName
            Try
                File.Delete(mdl.mdlPublic.TempDBFilePath & "FMole_Note.xlsx")
            Catch ex As Exception

                Dim Res As DialogResult = My.Forms.frmMessageBox.mb_ShowDialog("Error While Opening Agrub FIle :-" & ex.Message)

            End Try

        Catch ex As Exception
            ' Fallback route: any Excel objects still held are closed and released, with errors
            ' ignored, then a fresh Excel instance reopens the path kept in tmpfnm.
            Try
                Try
                    CType(xlWorkbook, Microsoft.Office.Interop.Excel._Workbook).Close([Type].Missing, [Type].Missing, [Type].Missing)
                    xlApp.Quit()
                    Marshal.ReleaseComObject(xlWorkbook)
                    Marshal.ReleaseComObject(xlApp)
                    xlWorkbook = Nothing
                    xlApp = Nothing
                Catch ex1 As Exception

                End Try
                xlApp = New Microsoft.Office.Interop.Excel.Application()
                Try
                    xlWorkbook = xlApp.Workbooks.Open(tmpfnm)
                Catch ex1 As Exception
                    Dim Res As DialogResult = My.Forms.frmMessageBox.mb_ShowDialog("Error While Opening FIle :-")

                End Try
                xlWorksheets = CType(xlWorkbook.Worksheets, Microsoft.Office.Interop.Excel.Sheets)
                iCnt = 1
                ' Each source worksheet goes to position iCnt in the control, starting at 1. The
                ' first reuses the control's existing first sheet and each later one is added
                ' after the sheet at iCnt - 1, so three source sheets fill positions 1, 2 and 3.
                For Each cm As Microsoft.Office.Interop.Excel.Worksheet In xlWorksheets
                    Try
                        xlApp.Visible = True
                        xlApp.Parent.Windows(1).Visible = True
                    Catch ex2 As Exception
                        Dim Res As DialogResult = My.Forms.frmMessageBox.mb_ShowDialog(ex.Message)
                    End Try
                    xlRange = cm.UsedRange
                    ' The used range travels through the clipboard and is pasted at A1, so data
                    ' that began at, say, B3 in the source starts at A1 in the control.
                    xlRange.Cells.Copy()
                    If iCnt > 1 Then
                        AxSpreadsheet1.Worksheets.Add(System.Reflection.Missing.Value, AxSpreadsheet1.Worksheets(iCnt - 1), System.Reflection.Missing.Value, System.Reflection.Missing.Value)
                    End If
                    Try
                        AxSpreadsheet1.Worksheets(iCnt).Name = cm.Name
                        AxSpreadsheet1.Worksheets(iCnt).Cells(1, 1).Select()
                        AxSpreadsheet1.Worksheets(iCnt).Cells(1, 1).Paste()
                        AxSpreadsheet1.Worksheets(iCnt).Cells(1, 1).Select()
                        AxSpreadsheet1.Worksheets(iCnt).Protection.Enabled = False

                        ' Widths are copied by index within the used range, so column j of the
                        ' range sets column j of the target, in line with the A1 paste.
                        For j = 1 To xlRange.Columns.Count
                            AxSpreadsheet1.Worksheets(iCnt).Columns(j).ColumnWidth = xlRange.Columns(j).ColumnWidth
                        Next
                    Catch ex1 As Exception

                    End Try

                    ' Repeated outside the try so the sheet ends unprotected even when naming,
                    ' pasting or width copying threw.
                    AxSpreadsheet1.Worksheets(iCnt).Protection.Enabled = False
                    iCnt = iCnt + 1
                    Marshal.ReleaseComObject(cm)
                Next

                ' Closed with False so the reopened workbook is not saved back.
                CType(xlWorkbook, Microsoft.Office.Interop.Excel._Workbook).Close(False, [Type].Missing, [Type].Missing)

                xlApp.Quit()
                Marshal.ReleaseComObject(xlWorksheets)
                Marshal.ReleaseComObject(xlWorkbook)
                Marshal.ReleaseComObject(xlApp)
                xlWorkbook = Nothing
                xlApp = Nothing

            Catch ex1 As Exception
                ' Last resort: every process named Excel is ended, not only the one started here,
                ' and the references are dropped without being released.
                Dim Proc() As Process
                Proc = System.Diagnostics.Process.GetProcessesByName("Excel")
                For Each p As Process In Proc
                    p.Kill()
                Next
                xlWorkbook = Nothing
                xlApp = Nothing

            End Try


        End Try


        AxSpreadsheet1.ActiveSheet.Protection.Enabled = False
        App.AppSettings.WaitForm.Close()

    End Sub

    ''' <summary>
    ''' Handles the Load button: fills the control from the master workbook when IndMaster.xls
    ''' exists in the temp folder, otherwise through LoadExcelFile, then sets WebCombo1 to the
    ''' starting sheet if a file was loaded.
    ''' </summary>
    Private Sub LoadSheet(sender As Object, e As EventArgs) Handles btn_Load.Click
        Try

            If File.Exists(Path.Combine(mdl.mdlPublic.TempDBFilePath, "IndMaster.xls")) = True Then
                App.AppSettings.WaitForm = New frm_wait
                App.AppSettings.WaitForm.Show()
                App.AppSettings.WaitForm.Refresh()
                My.Application.DoEvents()
                Dim rd As New ReadEncFile
                Dim iscopied As Boolean = False
                Dim FMoleExlPath As String = Path.Combine(mdl.mdlPublic.TempDBFilePath, "IndMaster.xls")
                Try
                    ' The main template overwrites IndMaster.xls. Only if that copy fails does the
                    ' control take the URL that rd.EncRead returns for IndMaster.hts.
                    File.Copy(cf.GetMainTemplateFilePath, FMoleExlPath, True)
                    iscopied = True
                Catch ex As Exception
                    iscopied = False
                End Try

                If iscopied = True Then
                    AxSpreadsheet1.XMLURL = FMoleExlPath

                Else

                    AxSpreadsheet1.XMLURL = rd.EncRead(Path.Combine(mdl.mdlPublic.TempDBFilePath, "IndMaster.hts"))

                End If

                mdl.mdlPublic.ActivateClick(Me.AxSpreadsheet1, 0)

                ' This route sets the flag whichever source was used; on the other route
                ' LoadExcelFile sets it.
                _fileSelected = True


            Else
                LoadExcelFile()
            End If
        Catch ex As Exception
            ' Any failure clears the flag, so the sheet selection below is skipped.
            _fileSelected = False
            If App.AppSettings.WaitForm IsNot Nothing Then App.AppSettings.WaitForm.Close()

        End Try

        If _fileSelected = True Then

            mdl.mdlPublic.initialise_WebCombo(WebCombo1, 0)
            ' With no DefaultSheet, the index is read from the first line of Cstm_Note_Index.txt.
            ' It falls back to 0 when the file is missing or the line does not convert to an
            ' integer, and 0 is tried again if setting the read index throws.
            If DefaultSheet = "" Then
                Dim xcc As Integer = 0
                Try
                    If File.Exists(Path.Combine(mdl.mdlPublic.TempDBFilePath, "Cstm_Note_Index.txt")) = True Then

                        Using xs As StreamReader = File.OpenText(Path.Combine(mdl.mdlPublic.TempDBFilePath, "Cstm_Note_Index.txt"))
                        xcc = CInt(xs.ReadLine())
                        End Using
                    End If

                Catch ex As Exception
                    xcc = 0
                End Try
                Try
                    Call mdlPublic.WebCombo_set(WebCombo1, xcc)
                Catch ex As Exception
                    Call mdlPublic.WebCombo_set(WebCombo1, 0)
                End Try
            Else
                ' Known titles map to fixed indices: Statement of Diverse Activities to 1, Notes
                ' Forming Part of the Accounts to 0, NetWorth Certificate to 3. Any other title
                ' leaves the combo as initialise_WebCombo set it.
                If DefaultSheet = "Statement of Diverse Activities" Then
                    Call mdlPublic.WebCombo_set(WebCombo1, 1)

                ElseIf DefaultSheet = "Notes Forming Part of the Accounts" Then
                    Call mdlPublic.WebCombo_set(WebCombo1, 0)
                ElseIf DefaultSheet = "NetWorth Certificate" Then
                    Call mdlPublic.WebCombo_set(WebCombo1, 3)
                End If


            End If


            Call App.AppSettings.WaitForm.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds a run of "&amp;nbsp;" entities. Equal lengths give an empty string. Otherwise the
    ''' loop from 0 to f - st.Length inclusive adds f - st.Length + 1 entities, so "ab" with f 5
    ''' gives four. When st is longer than f the loop never runs and the result is also empty.
    ''' </summary>
    Private Function BuildPadding(ByVal st As String, ByVal f As Integer) As String
        If st.Length = f Then
            Return ""

        End If
        Dim xstrr As Object = ""
        For x As Integer = 0 To (f - st.Length)
            xstrr = xstrr & "&nbsp;"
        Next
        Return CStr(xstrr)
    End Function

End Class
