Namespace Global.App
    Public NotInheritable Class SharedInstanceType071
        Public Shared Function GetUsedRange(worksheet As Object) As Object
            Return worksheet.UsedRange
        End Function
    End Class
End Namespace
