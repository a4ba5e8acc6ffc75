Namespace Global.App
    Public NotInheritable Class LineSeparatorProvider
        ''' <summary>The line separator the read lines are joined with again.</summary>
        Public Shared Function GetSeparator() As String
            Return Environment.NewLine
        End Function
    End Class
End Namespace
