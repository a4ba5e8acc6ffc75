' Each member compares two values the way VB's = does on Object operands, with text or binary comparison.
Namespace Global.App
    ''' <summary>
    ''' All nine members make the identical CompareObjectEqual call and are interchangeable; the
    ''' result is a boxed Boolean typed as Object, so callers that need a Boolean must convert it.
    ''' </summary>
    Public NotInheritable Class ValueEqualityChecker
        ''' <summary>
        ''' With textCompare True, "abc" and "ABC" are equal, and with False they differ; mixed
        ''' operands are converted first, so "1" against 1 compares as numbers and matches, and
        ''' Nothing equals both "" and 0.
        ''' </summary>
        Public Shared Function Compare(left As Object, right As Object, textCompare As Boolean) As Object
            Return Microsoft.VisualBasic.CompilerServices.Operators.CompareObjectEqual(left, right, textCompare)
        End Function
        ''' <summary>
        ''' This follows VB = rules, unlike ValueEqualsChecker's Object.Equals, so Integer 1 and
        ''' Long 1 count as equal here.
        ''' </summary>
        Public Shared Function CompareValues(left As Object, right As Object, textCompare As Boolean) As Object
            Return Microsoft.VisualBasic.CompilerServices.Operators.CompareObjectEqual(left, right, textCompare)
        End Function
        Public Shared Function EqualsValue(left As Object, right As Object, textCompare As Boolean) As Object
            Return Microsoft.VisualBasic.CompilerServices.Operators.CompareObjectEqual(left, right, textCompare)
        End Function
        Public Shared Function AreEqual(left As Object, right As Object, textCompare As Boolean) As Object
            Return Microsoft.VisualBasic.CompilerServices.Operators.CompareObjectEqual(left, right, textCompare)
        End Function
        Public Shared Function CompareEqual(left As Object, right As Object, textCompare As Boolean) As Object
            Return Microsoft.VisualBasic.CompilerServices.Operators.CompareObjectEqual(left, right, textCompare)
        End Function
        Public Shared Function CompareValue(left As Object, right As Object, textCompare As Boolean) As Object
            Return Microsoft.VisualBasic.CompilerServices.Operators.CompareObjectEqual(left, right, textCompare)
        End Function
        Public Shared Function CompareObjects(left As Object, right As Object, textCompare As Boolean) As Object
            Return Microsoft.VisualBasic.CompilerServices.Operators.CompareObjectEqual(left, right, textCompare)
        End Function
        Public Shared Function Matches(left As Object, right As Object, textCompare As Boolean) As Object
            Return Microsoft.VisualBasic.CompilerServices.Operators.CompareObjectEqual(left, right, textCompare)
        End Function
        Public Shared Function EqualsObject(left As Object, right As Object, textCompare As Boolean) As Object
            Return Microsoft.VisualBasic.CompilerServices.Operators.CompareObjectEqual(left, right, textCompare)
        End Function
    End Class
End Namespace
