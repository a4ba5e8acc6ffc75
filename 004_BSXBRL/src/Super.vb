''' <summary>Value conversions the calculation form reads its data rows through.</summary>
Public NotInheritable Class Super
    ''' <summary>A cell's value as text: "" for Nothing or DBNull.</summary>
    Public Shared Function GetCurrectFormat(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value)
    End Function
End Class
