Namespace Global.App
    Public NotInheritable Class BuilderTextReader
        Public Shared Function GetText(builder As Object) As String
            ' Calls ToString by late binding, so any object works, and the result is converted to
            ' String.
            Return builder.ToString()
        End Function
    End Class
End Namespace
