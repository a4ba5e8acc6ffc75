Namespace Global.App
    Public NotInheritable Class ObjectEqualsComparer
        ''' <summary>
        ''' Same rule as ObjectEqualityChecker: two Nothings are equal and a single Nothing is not.
        ''' </summary>
        Public Shared Function AreEqual(left As Object, right As Object) As Boolean
            Return Object.Equals(left, right)
        End Function
    End Class
End Namespace
