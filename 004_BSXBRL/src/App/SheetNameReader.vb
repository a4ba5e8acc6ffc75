Namespace Global.App
    Public NotInheritable Class SheetNameReader
        Public Shared Function GetText(worksheet As Object) As String
            ' Returns the worksheet's Name, converted to String on return.
            Return worksheet.Name
        End Function
    End Class
End Namespace
