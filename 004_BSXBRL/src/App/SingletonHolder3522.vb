Namespace Global.App
    Public NotInheritable Class SingletonHolder3522
        Public Shared Function GetText(form As Object) As String
            Return form.Text
        End Function
    End Class
End Namespace
