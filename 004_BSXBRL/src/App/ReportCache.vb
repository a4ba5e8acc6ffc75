' Holds report-building state: builders, hash tables, lists, tables, path strings and a few
' ManifestKeyHolder-derived counters and flags. Every field is Private, so nothing here is
' reachable from outside the module. Initializers run once, in declaration order, when the module
' is first initialized. Reference fields without an initializer stay Nothing, and the string
' fields start as empty strings.
Imports BSXBRL
Imports AdvancedDataGridView
Imports System.Text

Namespace Global.App
Module ReportCache
    Private queryBuilder As StringBuilder, reportData As DataSet = DataSetFactory.CreateDataSet(), isLoaded As Boolean = ManifestKeyHolder.GetInt(633228) <> 0, treeGrid As New TreeGridView
    Private rowIndex As Integer = ManifestKeyHolder.GetInt(633232), sourceTable As DataTable, columnIndex As Integer = ManifestKeyHolder.GetInt(633236), totalAmount As Double = ManifestKeyHolder.GetConstant(633240), periodTable As DataTable, summaryTable As DataTable, reportTitle As String = "", levelCount As Integer, levelList As ArrayList, rowCount As Integer = ManifestKeyHolder.GetInt(633248), columnList As ArrayList
    Private columnMap As Hashtable, headerBuilder As StringBuilder, detailTable As DataTable, valueMap As Hashtable, firstMap As Hashtable, secondMap As Hashtable, keyList As ArrayList, resultTable As DataTable, mergedTable As DataTable
    ''' <summary>
    ''' server is declared without New, so it holds Nothing until assigned, and any call through it
    ''' before then raises NullReferenceException.
    ''' </summary>
    Private server As RemoteClass.RemoteServer, primaryData As DataSet, secondaryData As DataSet, fileName As String = ""
    Private filePath As String = "", templatePath As String = "", sheetName As String = "", folderPath As String = "", rangeName As String = ""
    Private tagMap As Hashtable, tagData As DataSet, tableName As String = "", tagList As ArrayList, lineBuilder As StringBuilder, rowBuilder As StringBuilder, cellBuilder As StringBuilder, headerMap As Hashtable, lineCount As Integer
    Private styleMap As Hashtable, styleBuilder As StringBuilder, textBuilder As StringBuilder, unitMap As Hashtable, unitBuilder As StringBuilder, valueBuilder As StringBuilder, groupText As String = "", unitText As String = "", dateText As String = ""
    ''' <summary>
    ''' hasChanges and isExported below are True only when their ManifestKeyHolder.GetInt results
    ''' are non-zero.
    ''' </summary>
    Private labelList As ArrayList, dateList As ArrayList, memberList As ArrayList, numberList As ArrayList, hasChanges As Boolean = ManifestKeyHolder.GetInt(633252) <> 0, styleText As String = "", contextText As String = "", contextMap As Hashtable, sectionList As ArrayList
    Private sectionText As String = "", sectionMap As Hashtable, sheetList As ArrayList, isExported As Boolean = ManifestKeyHolder.GetInt(633256) <> 0, exportMap As Hashtable
End Module
End Namespace
