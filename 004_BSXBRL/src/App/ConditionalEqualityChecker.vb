Namespace Global.App
    Public NotInheritable Class ConditionalEqualityChecker
        ''' <summary>
        ''' Uses the VB runtime's object equality, as = does in a condition. Nothing equals an empty
        ''' string, and numbers compare by value. When textCompare is True, strings compare without
        ''' regard to case, so "abc" equals "ABC".
        ''' </summary>
        Public Shared Function AreEqual(a, b, textCompare) As Boolean
            Return Microsoft.VisualBasic.CompilerServices.Operators.ConditionalCompareObjectEqual(a, b, CBool(textCompare))
        End Function
        ''' <summary>
        ''' Applies the VB Like operator with b as the pattern, so IsLike("A12", "A#*", False) is
        ''' True: A matches A, # matches 1 and * matches 2.
        ''' </summary>
        Public Shared Function IsLike(a, b, textCompare) As Boolean
            Return Microsoft.VisualBasic.CompilerServices.LikeOperator.LikeString(CStr(a), CStr(b), If(CBool(textCompare), CompareMethod.Text, CompareMethod.Binary))
        End Function
        ''' <summary>
        ''' IsEqual, Matches, Check, ObjectEquals and IsMatch all pass their arguments to AreEqual
        ''' unchanged.
        ''' </summary>
        Public Shared Function IsEqual(a, b, textCompare) As Boolean
            Return AreEqual(a, b, textCompare)
        End Function
        Public Shared Function Matches(a, b, textCompare) As Boolean
            Return AreEqual(a, b, textCompare)
        End Function
        Public Shared Function Check(a, b, textCompare) As Boolean
            Return AreEqual(a, b, textCompare)
        End Function
        Public Shared Function ObjectEquals(a, b, textCompare) As Boolean
            Return AreEqual(a, b, textCompare)
        End Function
        Public Shared Function IsMatch(a, b, textCompare) As Boolean
            Return AreEqual(a, b, textCompare)
        End Function
    End Class
End Namespace
