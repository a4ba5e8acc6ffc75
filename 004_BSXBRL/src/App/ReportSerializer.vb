Namespace Global.App
    Public NotInheritable Class ReportSerializer
        Public Shared Function Serialize(builder) As String
            ' Serialize and ToText both return builder.ToString(), which is the text built up so
            ' far.
            Return builder.ToString()
        End Function
        Public Shared Function ToText(builder) As String
            Return builder.ToString()
        End Function
    End Class
End Namespace
