Namespace Global.App
    Public NotInheritable Class SingletonHolder2442
        Public Shared Function GetCellData(worksheet As Object) As Object
            Return worksheet.Cells(worksheet.FocusPos)
        End Function
    End Class
End Namespace
