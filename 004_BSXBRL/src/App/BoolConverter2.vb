Namespace Global.App
    Public NotInheritable Class BoolConverter2
        ''' <summary>
        ''' ToBoolean, ToBool and IsTrue all apply CBool, so Nothing gives False.
        ''' </summary>
        Public Shared Function ToBoolean(o) As Boolean
            Return CBool(o)
        End Function
        Public Shared Function ToBool(o) As Boolean
            Return CBool(o)
        End Function
        Public Shared Function IsTrue(o) As Boolean
            Return CBool(o)
        End Function
        Public Shared Function Combine(a, b) As Boolean
            ' a And b is evaluated before CBool, so 6 And 1 = 0 gives False even though both
            ' inputs are nonzero.
            Return CBool(a And b)
        End Function
        Public Shared Function Either(a, b) As Boolean
            Return CBool(a Or b)
        End Function
    End Class
End Namespace
