Namespace Global.App
    Public NotInheritable Class SharedInstanceType011
        Public Shared Sub SetRangeDataFormat(worksheet As Object, range As Object, format As Object, args As Object)
            worksheet.SetRangeDataFormat(range, format, args)
        End Sub
    End Class
End Namespace
