Namespace Global.App
    Public NotInheritable Class SharedInstance49
        Public Shared Sub SetChecked(checkBox As Object, value As Boolean)
            checkBox.Checked = value
        End Sub
        Public Shared Sub SetEnabled(checkBox As Object, value As Boolean)
            checkBox.Enabled = value
        End Sub
        Public Shared Sub ufi(checkBox As Object, value As Boolean)
            checkBox.Checked = value
        End Sub
    End Class
End Namespace
