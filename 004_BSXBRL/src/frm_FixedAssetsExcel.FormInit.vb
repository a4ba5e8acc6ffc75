' Prepares the form's workbook view in a fixed order, from formatting, headers and labels to
' loading, rows, label values and template, then refreshes the workbook, reporting any failure in
' a message box.
Partial Public Class frm_FixedAssetsExcel
    Inherits System.Windows.Forms.Form

    Private Sub InitializeFormData()
        Try
            Me.Cursor = Cursors.WaitCursor
            Me.FormatWorkbook()
            Me.WriteSheetHeaders()
            Me.LayoutFormLabels()
            Me.LoadWorkbook()
            Me.WriteAssetRows(AppHelpers.EnumLookup.GetInt(285492))
            Me.RefreshLabelValues(AppHelpers.EnumLookup.GetInt(285496))
            Me.BuildTemplateSheet()
            ' The group box is visible only when the looked-up value is nonzero.
            Me.AiGroupBox.Visible = AppHelpers.EnumLookup.GetInt(285500) <> 0
            AppHelpers.ControlRepaintHelper.Apply(Me.AiGroupBox)
            ExcelObj.Refresh()
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs after success or failure, so the wait cursor is never left showing.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
End Class
