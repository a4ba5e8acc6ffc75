Namespace Global.App
    Public NotInheritable Class ObjectEqualityChecker
        ''' <summary>
        ''' All six methods call Object.Equals. Two Nothings are equal and one Nothing is unequal;
        ''' otherwise left's Equals decides.
        ''' </summary>
        Public Shared Function ColorEquals(left As Object, right As Object) As Boolean
            Return Object.Equals(left, right)
        End Function
        ''' <summary>
        ''' Boxed values must share type as well as value, so Integer 1 and Double 1 compare unequal
        ''' here.
        ''' </summary>
        Public Shared Function AreEqual(left As Object, right As Object) As Boolean
            Return Object.Equals(left, right)
        End Function
        Public Shared Function Matches(left As Object, right As Object) As Boolean
            Return Object.Equals(left, right)
        End Function
        Public Shared Function IsEqual(left As Object, right As Object) As Boolean
            Return Object.Equals(left, right)
        End Function
        Public Shared Function Compare(left As Object, right As Object) As Boolean
            Return Object.Equals(left, right)
        End Function
        Public Shared Function Evaluate(left As Object, right As Object) As Boolean
            Return Object.Equals(left, right)
        End Function
    End Class
End Namespace
