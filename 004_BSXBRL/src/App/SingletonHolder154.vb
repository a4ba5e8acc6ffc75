Namespace Global.App
    Public NotInheritable Class SingletonHolder154
        Public Shared Function GetColumns(worksheet As Object) As Object
            Return worksheet.Columns
        End Function
    End Class
End Namespace
