Namespace Global.App
    Public NotInheritable Class GridRowGetter
        Public Shared Function GetRow(rows, index) As DataGridViewRow
            ' The result is converted to DataGridViewRow, so any other kind of row fails at the
            ' cast.
            Return rows(index)
        End Function
    End Class
End Namespace
