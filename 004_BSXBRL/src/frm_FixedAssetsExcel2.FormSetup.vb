' Runs the form's workbook, sheet, label, data and header setup in one fixed order under a wait
' cursor.
Partial Public Class frm_FixedAssetsExcel2
    Inherits System.Windows.Forms.Form

    Private Sub LoadFormState()
        Try
            Cursor = Cursors.WaitCursor
            FormatWorkbook()
            FormatExcelSheets()
            LayoutInfoLabels()
            LoadFormData()
            Call Fill_Combo(WebCombo1, 47)
            WriteHeaders(1)
            UpdateLabelTexts(1)
            FormatReportSheet()
            AiGroupBox.Visible = False
            Call GroupBoxHiden(AiGroupBox)
            Call FocusOnExcel(ExcelObj)

        Catch ex As Exception
            ' An exception in any step skips all later steps, and only its message text is shown.
            ShowInfoMessage("Error Loading Fixed Asset." & ex.Message)
        Finally
            ' Resets the cursor whether setup finished or failed.
            Cursor = Cursors.Default
        End Try
    End Sub
End Class
