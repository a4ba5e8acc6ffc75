Namespace Global.App
    Public NotInheritable Class SingletonHolder163
        Public Shared Function wuq(combo As Object) As Object
            Return combo.SelectedValue
        End Function
        Public Shared Function GetValue(combo As Object) As Object
            Return combo.SelectedValue
        End Function
        Public Shared Function GetSelection(combo As Object) As Object
            Return combo.SelectedIndex
        End Function
    End Class
End Namespace
