Namespace Global.App
    Public NotInheritable Class ResultChecker
        ''' <summary>
        ''' Uses VB's Object equality. With textCompare True, "abc" equals "ABC". With False, the
        ''' comparison is binary and they differ.
        ''' </summary>
        Public Shared Function IsEqual(a, b, textCompare) As Boolean
            Return Microsoft.VisualBasic.CompilerServices.Operators.ConditionalCompareObjectEqual(a, b, CBool(textCompare))
        End Function
        Public Shared Function IsGreater(a, b, textCompare) As Boolean
            ' Mixed operands follow VB rules. For example, IsGreater("10", 9, False) converts "10"
            ' to the number 10 and returns True.
            Return Microsoft.VisualBasic.CompilerServices.Operators.ConditionalCompareObjectGreater(a, b, CBool(textCompare))
        End Function
        Public Shared Function Check(a, b, textCompare) As Boolean
            ' Check, CheckResult and IsMatch each return IsEqual's result unchanged.
            Return IsEqual(a, b, textCompare)
        End Function
        Public Shared Function CheckResult(a, b, textCompare) As Boolean
            Return IsEqual(a, b, textCompare)
        End Function
        Public Shared Function IsMatch(a, b, textCompare) As Boolean
            Return IsEqual(a, b, textCompare)
        End Function
    End Class
End Namespace
