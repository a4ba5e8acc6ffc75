Namespace Global.App
    Public NotInheritable Class UsedRangeReader
        Public Shared Function GetUsedRange(worksheet As Object) As Object
            ' Identical to UsedRangeProvider, except that the parameter is typed Object.
            Return worksheet.UsedRange
        End Function
    End Class
End Namespace
