Namespace Global.App
    Public NotInheritable Class BackColorMatcher
        Public Shared Function Matches(left As Object, right As Object) As Boolean
            ' Object.Equals compares by value, and two Nothing arguments match. For example,
            ' Color.Red and Color.FromArgb(255, 255, 0, 0) do not match, because the named state
            ' differs.
            Return Object.Equals(left, right)
        End Function
        Public Shared Function AreEqual(left As Object, right As Object) As Boolean
            Return Object.Equals(left, right)
        End Function
    End Class
End Namespace
