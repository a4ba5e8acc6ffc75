Namespace Global.App
    Public NotInheritable Class HtmlSourceReader
        ''' <summary>
        ''' Both functions read DocumentHtml, the source of the whole document, unlike
        ''' HtmlTextReader, which reads only the body.
        ''' </summary>
        Public Shared Function ReadSource(editor) As String
            Return editor.DocumentHtml
        End Function
        Public Shared Function GetSource(editor) As String
            Return editor.DocumentHtml
        End Function
    End Class
End Namespace
