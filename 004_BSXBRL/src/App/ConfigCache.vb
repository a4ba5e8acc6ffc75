' Holds grid and data-set fields built when the module initializes, and shares only PageSize with
' the rest of App.
Imports BSXBRL
Imports AdvancedDataGridView

Namespace Global.App
Module ConfigCache
    Private sourceTable As DataTable
    Private reportData As DataSet = DataSetFactory.CreateDataSet(), treeGrid As New TreeGridView, rowIndex As Integer = ManifestKeyHolder.GetInt(754756)
    ''' <summary>
    ''' GridState2 also declares a Public PageSize in App, so an unqualified reference is ambiguous
    ''' and must be written ConfigCache.PageSize.
    ''' </summary>
    Public PageSize As Integer = ManifestKeyHolder.GetInt(754760)
End Module
End Namespace
