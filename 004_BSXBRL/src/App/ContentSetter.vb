Namespace Global.App
    Public NotInheritable Class ContentSetter
        ''' <summary>
        ''' Assigns BodyHtml by late binding, so editor must have a writable BodyHtml member.
        ''' </summary>
        Public Shared Sub Apply(editor, html)
            editor.BodyHtml = html
        End Sub
    End Class
End Namespace
