Namespace Global.App
    Public NotInheritable Class SharedInstance52
        Public Shared Function GetText(builder As Object) As String
            Return builder.ToString()
        End Function
        Public Shared Function GetLength(builder As Object) As String
            Return builder.ToString()
        End Function
    End Class
End Namespace
