Imports AdvancedDataGridView

Namespace Global.App
Partial Module ExportBuffers
    ''' <summary>
    ''' The generate forms' last step: keeps the data, the taxonomy tree and its rows, and writes the
    ''' data to ReportStateOne.ReportPath, the file the form chose.
    ''' </summary>
    Public Sub ExportGrid(ByVal data As DataSet, ByVal tree As TreeGridView, Optional ByVal table As DataTable = Nothing)
        reportData = data
        treeGrid = tree
        sourceTable = table
        If data IsNot Nothing AndAlso ReportStateOne.ReportPath <> "" Then data.WriteXml(ReportStateOne.ReportPath)
    End Sub
End Module
End Namespace
