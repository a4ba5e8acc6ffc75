Namespace Global.App
    Public NotInheritable Class SharedInstanceType113
        Public Shared Sub SetReadOnly(cell As Object, value As Boolean)
            cell.IsReadOnly = value
        End Sub
    End Class
End Namespace
