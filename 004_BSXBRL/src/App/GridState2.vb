' Holds grid display state: a shared data set, paging and expand/select settings, and a title. The
' supporting tables, maps and a RemoteServer stay private. Starting values come from
' DataSetFactory, ListFactory and ManifestKeyHolder when the module initializes.
Imports BSXBRL
Imports AdvancedDataGridView

Namespace Global.App
Module GridState2
    Private sourceTable As DataTable, summaryTable As DataTable
    Public ReportData As DataSet = DataSetFactory.CreateDataSet()
    Private treeGrid As New TreeGridView, rowIndex As Integer = ManifestKeyHolder.GetInt(745596)
    ''' <summary>
    ''' ConfigCache also declares a Public PageSize, so code in App must qualify this one as
    ''' GridState2.PageSize.
    ''' </summary>
    Public PageSize As Integer = ManifestKeyHolder.GetInt(745600)
    Private styleList As ArrayList = ListFactory.CreateStyle(), hasChanges As Boolean = ManifestKeyHolder.GetInt(745604) <> 0
    Private gridTitleValue As String = ""
    Private detailTable As DataTable, columnIndex As Integer = ManifestKeyHolder.GetInt(745608), rowCount As Integer = ManifestKeyHolder.GetInt(745612)

    Private server As New RemoteClass.RemoteServer
    Public IsExpanded As Boolean = ManifestKeyHolder.GetInt(745616) <> 0
    Public IsSelected As Boolean = ManifestKeyHolder.GetInt(745620) <> 0

    Private primaryData As DataSet, resultTable As DataTable, firstMap As Hashtable, secondMap As Hashtable

    ''' <summary>
    ''' Returns an empty string rather than Nothing until first set, because gridTitleValue is
    ''' initialized to "".
    ''' </summary>
    Public Property GridTitle As String
        Get
            Return gridTitleValue
        End Get
        Set(value As String)
            gridTitleValue = value
        End Set
    End Property
End Module
End Namespace
