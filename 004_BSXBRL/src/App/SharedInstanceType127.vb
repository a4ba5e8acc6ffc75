Namespace Global.App
    Public NotInheritable Class SharedInstanceType127
        Public Shared Function GetWorksheets(workbook As Object) As Object
            Return workbook.Worksheets
        End Function
    End Class
End Namespace
