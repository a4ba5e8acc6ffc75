''' <summary>Number reading and rounding used by the voucher and stock forms.</summary>
Public Module funcNumeric
    ''' <summary>The number in the text, or 0 when it is blank or not a number.</summary>
    Public Function dblValue(ByVal value As Object) As Double
        If value Is Nothing OrElse IsDBNull(value) OrElse Not IsNumeric(value) Then Return 0
        Return CDbl(value)
    End Function

    Public Function dbl(ByVal value As Object) As Double
        Return dblValue(value)
    End Function

    Public Function FormatDisplayAmount(ByVal value As Double, ByVal format As String) As String
        Return Microsoft.VisualBasic.Format(value, format)
    End Function
End Module

Public NotInheritable Class Fn
    Public Shared Function DoRoundValue(ByVal value As Object) As Double
        Return Math.Round(dblValue(value), 2, MidpointRounding.AwayFromZero)
    End Function
End Class

Public NotInheritable Class dsfn
    Public Shared Function parseValueObject(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value)
    End Function

    Public Shared Function ValueToInteger(ByVal value As Object) As Integer
        Return CInt(Val(parseValueObject(value)))
    End Function
End Class
