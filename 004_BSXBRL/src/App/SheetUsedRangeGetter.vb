Namespace Global.App
    ''' <summary>
    ''' Returns the worksheet's UsedRange, which is looked up at run time because the parameter is
    ''' Object.
    ''' </summary>
    Public NotInheritable Class SheetUsedRangeGetter
        Public Shared Function GetValue(worksheet As Object) As Object
            Return worksheet.UsedRange
        End Function
    End Class
End Namespace
