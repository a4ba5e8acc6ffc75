Namespace Global.App
    Public NotInheritable Class ValueEqualsChecker
        Public Shared Function AreEqual(a, b) As Boolean
            ' All three members use Object.Equals: two Nothings are equal, Integer 1 and Long 1
            ' are not, and "1" never equals 1.
            Return Object.Equals(a, b)
        End Function
        Public Shared Function IsEqual(a, b) As Boolean
            Return Object.Equals(a, b)
        End Function
        Public Shared Function Matches(a, b) As Boolean
            Return Object.Equals(a, b)
        End Function
    End Class
End Namespace
