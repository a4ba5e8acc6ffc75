Namespace Global.App
    Public NotInheritable Class BoolConverter
        ''' <summary>
        ''' Combine, AndValues, AndObject, BothTrue, AndObjects, Merge and CombineAnd all return a
        ''' And b, resolved by late binding. Two Booleans give a logical AND that does not
        ''' short-circuit, and two integers give a bitwise AND, for example 6 And 3 = 2.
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
        Public Shared Function BothTrue(a, b)
            Return a And b
        End Function
        Public Shared Function OrValues(a, b)
            ' For integers the Or is bitwise, so 6 Or 3 = 7.
            Return a Or b
        End Function
        Public Shared Function AndObjects(a, b)
            Return a And b
        End Function
        Public Shared Function Merge(a, b)
            Return a And b
        End Function
        Public Shared Function CombineAnd(a, b)
            Return a And b
        End Function
        ''' <summary>
        ''' FromObject, ToObject and the one-argument ToValue return o unchanged; nothing is
        ''' converted.
        ''' </summary>
        Public Shared Function FromObject(o)
            Return o
        End Function
        Public Shared Function ToObject(o)
            Return o
        End Function
        Public Shared Function ToValue(o)
            Return o
        End Function
    End Class
End Namespace
