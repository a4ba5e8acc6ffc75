Namespace Global.App
    Public NotInheritable Class RangeReferenceFormatter
        Public Shared Function GetText(value As Object) As String
            ' Converts any value with CStr, so numbers and dates are formatted by VB rules for the
            ' current culture.
            Return CStr(value)
        End Function
        Public Shared Function GetAddress(range As Object) As String
            ' Calls GetReferenceA1 on the range and converts its result to String.
            Return range.GetReferenceA1()
        End Function
    End Class
End Namespace
