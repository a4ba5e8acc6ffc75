Namespace Global.App
    Public NotInheritable Class SingletonHolder359
        Public Shared Sub Clear(editor As Object)
            editor.BodyHtml = ""
        End Sub
    End Class
End Namespace
