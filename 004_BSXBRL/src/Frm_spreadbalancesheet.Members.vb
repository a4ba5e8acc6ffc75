''' <summary>Fields that the data-structure import and the note scan read and no piece declares.</summary>
Partial Public Class Frm_spreadbalancesheet
    Private tno As Integer
    Private xtableprefix As String = ""
    Private xtratabs As Integer
    Private lLiveDb As String = ""
    Private vendorid As Integer
    Private lastrowx As Integer
End Class

''' <summary>The Close and Export buttons, which have no handler in the pieces.</summary>
Partial Public Class Frm_spreadbalancesheet
    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    ''' <summary>Writes the sheet to an Excel file the user names.</summary>
    Private Sub Export_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Export.Click
        Using dlg As New SaveFileDialog With {.Filter = "Excel (*.xls)|*.xls", .FileName = lbl_TableName.Text}
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                ExcelObj.Export(dlg.FileName, OWC11.SheetExportActionEnum.ssExportActionNone, OWC11.SheetExportFormat.ssExportXls)
            End If
        End Using
    End Sub
End Class
