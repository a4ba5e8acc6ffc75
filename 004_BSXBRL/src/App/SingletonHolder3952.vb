Namespace Global.App
    Public NotInheritable Class SingletonHolder3952
        Public Shared Sub SetActiveWorksheet(worksheets As Object, sheet As Object)
            worksheets.ActiveWorksheet = sheet
        End Sub
        Public Shared Sub SetActiveSheet(worksheets As Object, sheet As Object)
            worksheets.ActiveWorksheet = sheet
        End Sub
    End Class
End Namespace
