Namespace Global.App
    Public NotInheritable Class RangeDataFormatSetter
        ''' <summary>
        ''' The format is set through the worksheet, not the range. Range, format and args are
        ''' passed in that order.
        ''' </summary>
        Public Shared Sub SetRangeDataFormat(worksheet As Object, range As Object, format As Object, args As Object)
            worksheet.SetRangeDataFormat(range, format, args)
        End Sub
    End Class
End Namespace
