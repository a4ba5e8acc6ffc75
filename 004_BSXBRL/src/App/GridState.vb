' Holds grid state privately and exposes MaxRows, whose starting value is read from
' ManifestKeyHolder.GetInt when the module initializes.
Imports BSXBRL
Imports AdvancedDataGridView

Namespace Global.App
Module GridState
    Private sourceTable As DataTable, summaryTable As DataTable, treeGrid As New TreeGridView, rowIndex As Integer = ManifestKeyHolder.GetInt(730204)
    Public MaxRows As Integer = ManifestKeyHolder.GetInt(730208)
    Private styleList As ArrayList = ListFactory.CreateStyle(), hasChanges As Boolean = ManifestKeyHolder.GetInt(730212) <> 0
End Module
End Namespace
