Namespace Global.App
    Public NotInheritable Class GridRowCounter2
        Public Shared Function AddRow(rows) As Integer
            Return rows.Add()
        End Function
    End Class
End Namespace
