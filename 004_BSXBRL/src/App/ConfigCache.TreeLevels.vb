Imports AdvancedDataGridView

Namespace Global.App
Partial Module ConfigCache
    ''' <summary>frm_TagNotes: keeps the tagging data and the tree whose levels were just read.</summary>
    Public Sub SaveTreeLevels(ByVal data As DataSet, ByVal tree As TreeGridView)
        reportData = data
        treeGrid = tree
    End Sub
End Module
End Namespace
