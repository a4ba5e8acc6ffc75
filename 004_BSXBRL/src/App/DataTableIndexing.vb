Imports System.Runtime.CompilerServices
Namespace Global.App
    ''' <summary>DataTable.DisableIndexes: turns index upkeep off (True) while many rows are read or added, on again (False).</summary>
    Public Module DataTableIndexing
        <Extension()>
        Public Sub DisableIndexes(ByVal table As DataTable, ByVal disable As Boolean)
            If disable Then table.BeginLoadData() Else table.EndLoadData()
        End Sub
    End Module
End Namespace
