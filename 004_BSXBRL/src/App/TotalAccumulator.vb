Namespace Global.App
    Public NotInheritable Class TotalAccumulator
        Public Shared Function Combine(left As Object, right As Object) As Object
            ' Uses late-bound + rules: numbers add, two strings join, and "1" + 2 gives 3.
            Return left + right
        End Function
    End Class
End Namespace
