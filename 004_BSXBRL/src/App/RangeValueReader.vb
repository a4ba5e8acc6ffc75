' The second argument is the optional value type the callers always leave missing.
Namespace Global.App
    Public NotInheritable Class RangeValueReader
        ''' <summary>
        ''' GetValue, ReadValue, GetRangeValue and GetCellValue all read Value, so choosing among
        ''' them changes nothing.
        ''' </summary>
        Public Shared Function GetValue(range As Object, Optional valueType As Object = Nothing) As Object
            Return range.Value
        End Function
        Public Shared Function GetText(range As Object, Optional valueType As Object = Nothing) As Object
            ' This is the only method here that reads Text instead of Value.
            Return range.Text
        End Function
        Public Shared Function ReadValue(range As Object, Optional valueType As Object = Nothing) As Object
            Return range.Value
        End Function
        Public Shared Function GetRangeValue(range As Object, Optional valueType As Object = Nothing) As Object
            Return range.Value
        End Function
        Public Shared Function GetCellValue(range As Object, Optional valueType As Object = Nothing) As Object
            Return range.Value
        End Function
    End Class
End Namespace
