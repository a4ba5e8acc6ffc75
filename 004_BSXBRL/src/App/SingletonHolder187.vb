Namespace Global.App
    Public NotInheritable Class SingletonHolder187
        Public Shared Sub SetSheetName(worksheet As Object, name As Object)
            worksheet.Name = name
        End Sub
    End Class
End Namespace
