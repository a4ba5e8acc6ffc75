Namespace Global.App
    Public NotInheritable Class FormTextReader
        Public Shared Function GetText(form As Object) As String
            ' Reads Text through late binding; for a Form this is its title-bar caption.
            Return form.Text
        End Function
    End Class
End Namespace
