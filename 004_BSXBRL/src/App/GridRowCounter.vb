Namespace Global.App
    Public NotInheritable Class GridRowCounter
        Public Shared Function Count(rows) As Integer
            ' On a DataGridView this count includes the new-row placeholder when one is shown.
            Return rows.Count
        End Function
    End Class
End Namespace
