Namespace Global.App
    Public NotInheritable Class TextAppender
        ''' <summary>
        ''' Appends late-bound and discards whatever Append returns, so calls cannot chain.
        ''' </summary>
        Public Shared Sub Append(builder As Object, text As Object)
            builder.Append(text)
        End Sub
    End Class
End Namespace
