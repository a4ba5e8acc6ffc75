Namespace Global.App
    Public NotInheritable Class RangeEquality
        ''' <summary>
        ''' Uses VB's Object equality. With textCompare True, strings compare as under Option
        ''' Compare Text, so "abc" equals "ABC".
        ''' </summary>
        Public Shared Function AreEqual(a, b, textCompare) As Boolean
            Return Microsoft.VisualBasic.CompilerServices.Operators.ConditionalCompareObjectEqual(a, b, CBool(textCompare))
        End Function
        ''' <summary>
        ''' Returns exactly what AreEqual returns.
        ''' </summary>
        Public Shared Function Compare(a, b, textCompare) As Boolean
            Return AreEqual(a, b, textCompare)
        End Function
    End Class
End Namespace
