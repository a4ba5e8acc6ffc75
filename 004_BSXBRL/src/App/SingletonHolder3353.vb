Namespace Global.App
    Public NotInheritable Class SingletonHolder3353
        Public Shared Sub SetSelectedValue(combo As Object, value As Object)
            combo.SelectedValue = value
        End Sub
    End Class
End Namespace
