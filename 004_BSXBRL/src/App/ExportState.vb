' Keeps export state: a public StringBuilder and two public tables that start as Nothing, a public
' AccountCode that starts as an empty string, and private totals read from
' ManifestKeyHolder.GetConstant when the module initializes.
Imports BSXBRL
Imports AdvancedDataGridView
Imports System.Text

Namespace Global.App
Module ExportState
    ''' <summary>
    ''' Nothing until assigned; appending to it before then raises NullReferenceException.
    ''' </summary>
    Public LedgerBuilder As StringBuilder
    Private reportData As DataSet = DataSetFactory.CreateDataSet(), treeGrid As New TreeGridView, rowIndex As Integer = ManifestKeyHolder.GetInt(754000), sourceTable As DataTable, columnIndex As Integer = ManifestKeyHolder.GetInt(754004)
    Private debitTotal As Double = ManifestKeyHolder.GetConstant(754008), creditTotal As Double = ManifestKeyHolder.GetConstant(754016), balanceTotal As Double = ManifestKeyHolder.GetConstant(754024)
    Public DebitTable As DataTable, CreditTable As DataTable, AccountCode As String = ""
    Private levelCount As Integer, summaryTable As DataTable, levelList As ArrayList, rowCount As Integer = ManifestKeyHolder.GetInt(754032), columnList As ArrayList
End Module
End Namespace
