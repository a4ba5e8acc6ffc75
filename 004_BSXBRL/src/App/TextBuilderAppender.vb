Namespace Global.App
    Public NotInheritable Class TextBuilderAppender
        ''' <summary>
        ''' Returns the builder that Append gives back, so calls can chain, and Append below is
        ''' identical.
        ''' </summary>
        Public Shared Function AppendText(builder As Object, text As Object) As System.Text.StringBuilder
            Return builder.Append(text)
        End Function
        Public Shared Function Append(builder As Object, text As Object) As System.Text.StringBuilder
            Return builder.Append(text)
        End Function
    End Class
End Namespace
