Namespace Global.App
    Public NotInheritable Class BoolPairOperator
        ''' <summary>
        ''' Each of the six methods returns a And b without converting the type. Two Booleans give
        ''' an eager logical AND, and two integers give a bitwise number such as 5 And 4 = 4, not a
        ''' Boolean.
        ''' </summary>
        Public Shared Function Combine(a, b)
            Return a And b
        End Function
        Public Shared Function AndValues(a, b)
            Return a And b
        End Function
        Public Shared Function AndObject(a, b)
            Return a And b
        End Function
        Public Shared Function Apply(a, b)
            Return a And b
        End Function
        Public Shared Function Evaluate(a, b)
            Return a And b
        End Function
        Public Shared Function Both(a, b)
            Return a And b
        End Function
    End Class
End Namespace
