Namespace Global.App
    Public NotInheritable Class UsedRangeProvider
        Public Shared Function GetUsedRange(sheet)
            ' Reads the sheet's UsedRange late-bound, just as UsedRangeReader does.
            Return sheet.UsedRange
        End Function
    End Class
End Namespace
