Namespace Global.App
    Public NotInheritable Class OperatorEqualityComparer
        Public Shared Function Compare(a, b, textCompare)
            ' Applies VB's = rules to Object operands, so 1 equals 1.0 and Nothing equals "". The
            ' result is returned untyped.
            Return Microsoft.VisualBasic.CompilerServices.Operators.CompareObjectEqual(a, b, CBool(textCompare))
        End Function
        Public Shared Function CompareEqual(a, b, textCompare)
            ' CompareEqual, AreEqual, ObjectEquals, CompareValues, CompareObjects and Equal all
            ' forward to Compare unchanged.
            Return Compare(a, b, textCompare)
        End Function
        Public Shared Function AreEqual(a, b, textCompare)
            Return Compare(a, b, textCompare)
        End Function
        Public Shared Function ObjectEquals(a, b, textCompare)
            Return Compare(a, b, textCompare)
        End Function
        Public Shared Function CompareValues(a, b, textCompare)
            Return Compare(a, b, textCompare)
        End Function
        Public Shared Function NotEqual(a, b, textCompare)
            ' NotEqual alone uses the <> rules, so for ordinary values it returns the opposite of
            ' Compare.
            Return Microsoft.VisualBasic.CompilerServices.Operators.CompareObjectNotEqual(a, b, CBool(textCompare))
        End Function
        Public Shared Function CompareObjects(a, b, textCompare)
            Return Compare(a, b, textCompare)
        End Function
        Public Shared Function Equal(a, b, textCompare)
            Return Compare(a, b, textCompare)
        End Function
    End Class
End Namespace
