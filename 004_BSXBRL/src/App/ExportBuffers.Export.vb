Imports AdvancedDataGridView

Namespace Global.App
Partial Module ExportBuffers
    ''' <summary>
    ''' The generate forms' last step: keeps the data, the taxonomy tree and its rows, makes the data's
    ''' XML the report text (ReportStateOne.ReportPublicName) and opens the error report, whose save
    ''' step writes that text to the file the user picks.
    ''' </summary>
    Public Sub ExportGrid(ByVal data As DataSet, ByVal tree As TreeGridView, Optional ByVal table As DataTable = Nothing)
        reportData = data
        treeGrid = tree
        sourceTable = table
        ReportStateOne.ReportPublicName = If(data Is Nothing, "", data.GetXml())
        Dim report As New BSXBRL.Frm_ErrReport
        report.SendOption(If(ReportStateOne.ReportPublicTable, New DataTable), If(ExportState.CreditTable, New DataTable), False, data)
        report.Show()
    End Sub
End Module
End Namespace
