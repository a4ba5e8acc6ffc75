Namespace Global.App
    ''' <summary>Fills grid texts from taxonomy tables.</summary>
    Public NotInheritable Class CommonFill
        ''' <summary>The Remarks text of the taxonomy row whose ElementId is elementId, or "" when there is none.</summary>
        Public Shared Function FillRemarks(ByVal elementId As String, ByVal taxonomy As DataTable) As String
            If taxonomy Is Nothing OrElse Not taxonomy.Columns.Contains("Remarks") OrElse Not taxonomy.Columns.Contains("ElementId") Then Return ""
            For Each r As DataRow In taxonomy.Rows
                If SessionState.ToStr(r("ElementId")) = elementId Then Return SessionState.ToStr(r("Remarks"))
            Next
            Return ""
        End Function
    End Class
End Namespace
