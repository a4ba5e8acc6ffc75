' Holds report-building state in private module fields: builders, hash tables, lists, tables, path
' strings and counters read from ManifestKeyHolder. Because nothing is Public, only code inside
' this module can reach these fields. Initialization runs once, in declaration order, on first
' use. Fields without an initializer remain Nothing, and the strings start as empty strings.
Imports BSXBRL
Imports AdvancedDataGridView
Imports System.Text

Namespace Global.App
Module ReportStateTwo
    Private queryBuilder As StringBuilder, reportData As DataSet = DataSetFactory.CreateDataSet(), treeGrid As New TreeGridView
    Private rowIndex As Integer = ManifestKeyHolder.GetInt(725168), sourceTable As DataTable, columnIndex As Integer = ManifestKeyHolder.GetInt(725172), totalAmount As Double = ManifestKeyHolder.GetConstant(725176), periodTable As DataTable, summaryTable As DataTable, reportTitle As String = "", levelCount As Integer, levelList As ArrayList, rowCount As Integer = ManifestKeyHolder.GetInt(725184), columnList As ArrayList
    Private columnMap As Hashtable, headerBuilder As StringBuilder, detailTable As DataTable, valueMap As Hashtable, firstMap As Hashtable, keyList As ArrayList, resultTable As DataTable, mergedTable As DataTable
    ''' <summary>
    ''' server and both data sets are declared without New, so they stay Nothing until assigned, and
    ''' using them before then raises NullReferenceException.
    ''' </summary>
    Private server As RemoteClass.RemoteServer, primaryData As DataSet, secondaryData As DataSet
    Private fileName As String = "", filePath As String = "", templatePath As String = "", sheetName As String = "", folderPath As String = "", rangeName As String = ""
    Private tagMap As Hashtable, tagData As DataSet, tableName As String = "", tagList As ArrayList, lineBuilder As StringBuilder, rowBuilder As StringBuilder, cellBuilder As StringBuilder, headerMap As Hashtable, lineCount As Integer
    Private styleMap As Hashtable, styleBuilder As StringBuilder, textBuilder As StringBuilder, unitMap As Hashtable, unitBuilder As StringBuilder, valueBuilder As StringBuilder, groupText As String = "", unitText As String = "", dateText As String = ""
    ''' <summary>
    ''' hasChanges is True only when ManifestKeyHolder.GetInt(725188) returns non-zero.
    ''' </summary>
    Private labelList As ArrayList, dateList As ArrayList, memberList As ArrayList, numberList As ArrayList, hasChanges As Boolean = ManifestKeyHolder.GetInt(725188) <> 0, styleText As String = "", contextMap As Hashtable, sectionList As ArrayList
    Private sectionText As String = ""
End Module
End Namespace
