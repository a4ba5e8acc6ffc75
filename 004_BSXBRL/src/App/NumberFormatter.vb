Namespace Global.App
    Public NotInheritable Class NumberFormatter
        Public Shared Function Format(value, Optional style = "") As String
            ' Uses VB's Strings.Format, so style "#,##0" turns 1234.6 into "1,235". The default
            ' empty style gives the value's general form.
            Return Strings.Format(value, CStr(style))
        End Function
        Public Shared Function FormatValue(value, style) As String
            ' FormatValue and ToText make the same call as Format, but the style is required.
            Return Strings.Format(value, CStr(style))
        End Function
        Public Shared Function ToText(value, style) As String
            Return Strings.Format(value, CStr(style))
        End Function
    End Class
End Namespace
