Namespace Global.App
    Public NotInheritable Class HtmlTextReader
        ''' <summary>
        ''' GetHtml and ReadHtml return the body markup, while ReadText returns BodyText, the body's
        ''' text without tags. All three rely on late binding, so the editor must expose these
        ''' properties.
        ''' </summary>
        Public Shared Function GetHtml(editor) As String
            Return editor.BodyHtml
        End Function
        Public Shared Function ReadHtml(editor) As String
            Return editor.BodyHtml
        End Function
        Public Shared Function ReadText(editor) As String
            Return editor.BodyText
        End Function
    End Class
End Namespace
