' Pairs private per-instance working fields with public shared report fields. The private fields
' are instance members, so their initializers (the DataSetFactory call, the new TreeGridView and
' the ManifestKeyHolder reads) run each time an instance is created with New, and each instance
' gets its own copies. The Public Shared fields belong to the type itself and hold a single value
' that every caller sees, whether or not any instance exists.
Imports BSXBRL
Imports AdvancedDataGridView
Imports System.Text

Namespace Global.App
''' <summary>
''' Fields are filled in declaration order on first access. The only members other modules can see
''' are ReportPath, the three ReportPublic members and Connection, reached through the class name.
''' </summary>
NotInheritable Class ReportStateOne
    ''' <summary>
    ''' A fresh data set and TreeGridView are built for every instance rather than once for the
    ''' type.
    ''' </summary>
    Private queryBuilder As StringBuilder, reportData As DataSet = DataSetFactory.CreateDataSet(), treeGrid As New TreeGridView
    Private rowIndex As Integer = ManifestKeyHolder.GetInt(699192), sourceTable As DataTable, columnIndex As Integer = ManifestKeyHolder.GetInt(699196), totalAmount As Double = ManifestKeyHolder.GetConstant(699200), periodTable As DataTable, summaryTable As DataTable, reportTitle As String = "", levelCount As Integer, levelList As ArrayList, rowCount As Integer = ManifestKeyHolder.GetInt(699208), columnList As ArrayList
    Private columnMap As Hashtable, headerBuilder As StringBuilder, detailTable As DataTable
    ''' <summary>
    ''' Shared, so every instance and every caller read and write the same path; it starts as an
    ''' empty string.
    ''' </summary>
    Public Shared ReportPath As String = ""
    Private firstMap As Hashtable, secondMap As Hashtable, keyList As ArrayList, resultTable As DataTable, mergedTable As DataTable
    Private server As RemoteClass.RemoteServer, primaryData As DataSet, secondaryData As DataSet
    ''' <summary>
    ''' ReportPublicTable and ReportPublicDetailTable are Nothing until assigned, while
    ''' ReportPublicName starts as an empty string; all three are shared across instances.
    ''' </summary>
    Public Shared ReportPublicTable As DataTable, ReportPublicDetailTable As DataTable, ReportPublicName As String = ""
    Private fileName As String = "", filePath As String = "", templatePath As String = "", sheetName As String = "", folderPath As String = "", rangeName As String = ""
    Private tagMap As Hashtable, tagData As DataSet, tableName As String = "", tagList As ArrayList, lineBuilder As StringBuilder, rowBuilder As StringBuilder, cellBuilder As StringBuilder, headerMap As Hashtable, lineCount As Integer
    Private styleMap As Hashtable, styleBuilder As StringBuilder, textBuilder As StringBuilder, unitMap As Hashtable, unitBuilder As StringBuilder, valueBuilder As StringBuilder, groupText As String = "", unitText As String = "", dateText As String = ""
    ''' <summary>
    ''' hasChanges is set per instance and is True only when ManifestKeyHolder.GetInt(699212)
    ''' returns non-zero.
    ''' </summary>
    Private labelList As ArrayList, dateList As ArrayList, memberList As ArrayList, numberList As ArrayList, hasChanges As Boolean = ManifestKeyHolder.GetInt(699212) <> 0, styleText As String = "", contextMap As Hashtable, sectionList As ArrayList
    Private sectionText As String = ""
    ''' <summary>The report's working table, Nothing until a form assigns it.</summary>
    Public Shared Connection As DataTable
End Class
End Namespace
