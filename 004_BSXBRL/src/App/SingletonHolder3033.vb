Namespace Global.App
    Public NotInheritable Class SingletonHolder3033
        Public Shared Function GetHtml(editor As Object) As String
            Return editor.BodyHtml
        End Function
    End Class
End Namespace
