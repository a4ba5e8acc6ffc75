Namespace Global.App
    Public NotInheritable Class SingletonHolder3014
        Public Shared Function GetColumnCount(worksheet As Object) As Integer
            Return worksheet.ColumnCount
        End Function
    End Class
End Namespace
