' Holds export working state as private module fields: builders, hash tables, lists, tables and
' path strings. Only ShowHiddenColumns and VisibleColumns are visible to the rest of App. Values
' taken from ManifestKeyHolder are read once, when the module initializes, and each Boolean is
' True when the returned integer is non-zero. The builders, maps and lists have no initializer and
' stay Nothing until assigned, while the string fields start as empty strings rather than Nothing.
Imports BSXBRL
Imports AdvancedDataGridView
Imports System.Text

Namespace Global.App
Module ExportBuffers
    Private queryBuilder As StringBuilder, reportData As DataSet = DataSetFactory.CreateDataSet(), isLoaded As Boolean = ManifestKeyHolder.GetInt(666064) <> 0, treeGrid As New TreeGridView
    Private rowIndex As Integer = ManifestKeyHolder.GetInt(666068), sourceTable As DataTable, columnIndex As Integer = ManifestKeyHolder.GetInt(666072), totalAmount As Double = ManifestKeyHolder.GetConstant(666076), periodTable As DataTable, summaryTable As DataTable, reportTitle As String = "", levelCount As Integer, levelList As ArrayList, rowCount As Integer = ManifestKeyHolder.GetInt(666084), columnList As ArrayList
    Private columnMap As Hashtable, headerBuilder As StringBuilder, detailTable As DataTable, valueMap As Hashtable, firstMap As Hashtable, secondMap As Hashtable, keyList As ArrayList, resultTable As DataTable, mergedTable As DataTable
    ''' <summary>
    ''' Declared without New, so server stays Nothing until assigned; calling a member on it before
    ''' then raises NullReferenceException.
    ''' </summary>
    Private server As RemoteClass.RemoteServer, primaryData As DataSet, secondaryData As DataSet, fileName As String = ""
    Private filePath As String = "", templatePath As String = "", sheetName As String = "", folderPath As String = "", rangeName As String = ""
    Private tagMap As Hashtable, tagData As DataSet, tableName As String = "", tagList As ArrayList, lineBuilder As StringBuilder, rowBuilder As StringBuilder, cellBuilder As StringBuilder, headerMap As Hashtable, lineCount As Integer, lineTable As DataTable
    Private styleMap As Hashtable, styleBuilder As StringBuilder, textBuilder As StringBuilder, unitMap As Hashtable, unitBuilder As StringBuilder, valueBuilder As StringBuilder, groupText As String = "", unitText As String = "", dateText As String = ""
    Private labelList As ArrayList, dateList As ArrayList, memberList As ArrayList, numberList As ArrayList, hasChanges As Boolean = ManifestKeyHolder.GetInt(666088) <> 0, styleText As String = "", contextText As String = "", contextMap As Hashtable, sectionList As ArrayList
    Private sectionText As String = "", sectionMap As Hashtable, sheetList As ArrayList, hiddenList As ArrayList, orderList As ArrayList, isExported As Boolean = ManifestKeyHolder.GetInt(666092) <> 0, exportMap As Hashtable
    ''' <summary>
    ''' ShowHiddenColumns is True only when ManifestKeyHolder.GetInt(666096) returns non-zero.
    ''' VisibleColumns is Nothing until a caller assigns a list, so it has to be created before
    ''' anything is added to it.
    ''' </summary>
    Public ShowHiddenColumns As Boolean = ManifestKeyHolder.GetInt(666096) <> 0, VisibleColumns As ArrayList
End Module
End Namespace
