Namespace Global.App
    Public NotInheritable Class SingletonHolder1364
        Public Shared Function GetText(worksheet As Object) As String
            Return worksheet.Name
        End Function
    End Class
End Namespace
