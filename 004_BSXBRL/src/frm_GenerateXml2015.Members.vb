Partial Public Class frm_GenerateXml2015

    ''' <summary>The taxonomy field names (GenerateXmlNames.Fld); the project's fld class of the tag tables would hide them here.</summary>
    Private NotInheritable Class Fld
        Inherits GenerateXmlNames.Fld
    End Class

    ' Stored in each dt_taxonomy row PopulateTreeNodes adds.
    Private MultiPeriods As Boolean
    Private RoleId As String = ""

    ' Node ids whose linked sub-items BuildTaxonomyNodes has loaded since the tree was last rebuilt.
    Private _loadedNodes As New HashSet(Of Integer)
    Private _loadedFor As Hashtable

    ''' <summary>True when the linked sub-items of node id were already loaded into this tree; the first call for an id records it.</summary>
    Private Function IsNodeLoaded(ByVal id As Integer) As Boolean
        If _loadedFor IsNot _conceptIndexes Then
            _loadedNodes.Clear()
            _loadedFor = _conceptIndexes
        End If
        Return Not _loadedNodes.Add(id)
    End Function

    ''' <summary>
    ''' Ctrl+S: replaces the saved rows of element elementNo in dt_SaveData with the current node's
    ''' prior (cell 21) and current (cell 22) amounts, each with its period, as BuildTaxonomyNodes reads them.
    ''' </summary>
    Private Sub Save_DataInTable(ByVal elementNo As String)
        For Each dr As DataRow In dt_SaveData.Select("[" & dt_SaveData.Columns(1).ColumnName & "]='" & GetFormat(elementNo) & "'")
            dr.Delete()
        Next
        dt_SaveData.AcceptChanges()
        dt_SaveData.Rows.Add(New Object() {"", elementNo, "", "", Val(tgv_Taxonomy.CurrentNode.Cells(21).Value), App.AppSettings.DefaultDateFormat})
        dt_SaveData.Rows.Add(New Object() {"", elementNo, "", "", Val(tgv_Taxonomy.CurrentNode.Cells(22).Value), App.AppSettings.DefaultNumberFormat})
        dt_SaveData.AcceptChanges()
    End Sub
End Class
