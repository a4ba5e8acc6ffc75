''' <summary>
''' The hierarchy entries the tagging screen keeps across loads, keyed by table name.
''' </summary>
Public Module HelperModule
    Public ReadOnly GlobalDic As New Dictionary(Of String, Object)

    ''' <summary>Drops the entries whose table the data set no longer holds.</summary>
    Public Sub RemoveUnselectedHeirarchyFromGlobalDic(ByVal ds As DataSet)
        For Each k As String In GlobalDic.Keys.ToList()
            If Not ds.Tables.Contains(k) Then GlobalDic.Remove(k)
        Next
    End Sub
End Module
