Namespace Global.App
    ''' <summary>
    ''' GetValue, GetCellValue and ReadCell read Value, and ReadFormat reads NumberFormat. All go
    ''' through late binding.
    ''' </summary>
    Public NotInheritable Class RangeContentReader
        Public Shared Function GetValue(range As Object) As Object
            Return range.Value
        End Function
        ''' <summary>
        ''' GetText, GetCellText and GetRangeText read Text, a separate member from Value. Swapping
        ''' one of them for a Value reader changes what the caller gets.
        ''' </summary>
        Public Shared Function GetText(range As Object) As Object
            Return range.Text
        End Function
        Public Shared Function GetCellValue(range As Object) As Object
            Return range.Value
        End Function
        Public Shared Function ReadCell(range As Object) As Object
            Return range.Value
        End Function
        Public Shared Function GetCellText(range As Object) As Object
            Return range.Text
        End Function
        Public Shared Function GetRangeText(range As Object) As Object
            Return range.Text
        End Function
        Public Shared Function ReadFormat(range As Object) As Object
            Return range.NumberFormat
        End Function
    End Class
End Namespace
