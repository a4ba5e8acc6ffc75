Imports AdvancedDataGridView

Namespace Global.App
Partial Module ExportState
    ''' <summary>frm_TagNotes: keeps the tagging data and its tree as they stand when the export is done.</summary>
    Public Sub SaveState(ByVal data As DataSet, ByVal tree As TreeGridView)
        reportData = data
        treeGrid = tree
    End Sub
End Module
End Namespace
