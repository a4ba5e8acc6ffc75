Namespace Global.App
    Public NotInheritable Class GridRowAppender
        Public Shared Function AddRow(rows) As Integer
            ' Appends one default row and returns the index of the new row.
            Return rows.Add()
        End Function
    End Class
End Namespace
