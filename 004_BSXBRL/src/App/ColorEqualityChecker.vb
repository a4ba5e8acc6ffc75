Namespace Global.App
    Public NotInheritable Class ColorEqualityChecker
        Public Shared Function ColorEquals(left As Object, right As Object) As Boolean
            ' Object.Equals handles Nothing on either side and otherwise uses the left value's
            ' Equals; both methods are identical.
            Return Object.Equals(left, right)
        End Function
        Public Shared Function Compare(left As Object, right As Object) As Boolean
            Return Object.Equals(left, right)
        End Function
    End Class
End Namespace
