Namespace Global.App
    Partial Public NotInheritable Class BoolConverter
        ''' <summary>
        ''' The two-argument ToValue overload returns a And b, which is bitwise when both are
        ''' integers.
        ''' </summary>
        Public Shared Function ToValue(a, b)
            Return a And b
        End Function
    End Class
End Namespace
