Namespace Global.App
    Public NotInheritable Class CellValueFormatter
        ''' <summary>
        ''' ToCellValue and Box hand back the argument itself, untouched.
        ''' </summary>
        Public Shared Function ToCellValue(value As Object) As Object
            Return value
        End Function
        Public Shared Function Box(value As Object) As Object
            Return value
        End Function
        ''' <summary>
        ''' CStr applies Visual Basic conversion rules, so a value that cannot convert throws
        ''' InvalidCastException.
        ''' </summary>
        Public Shared Function ToText(value As Object) As String
            Return CStr(value)
        End Function
        ''' <summary>
        ''' Strings.FormatNumber uses its default settings, taken from the current culture, for
        ''' grouping and decimal places.
        ''' </summary>
        Public Shared Function FormatNumber(value As Object) As String
            Return Strings.FormatNumber(value)
        End Function
    End Class
End Namespace
