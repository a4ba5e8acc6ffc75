Namespace Global.App
    Public NotInheritable Class SingletonHolder0732
        Public Shared Sub SetMultiline(textBox As Object, value As Boolean)
            textBox.Multiline = value
        End Sub
    End Class
End Namespace
