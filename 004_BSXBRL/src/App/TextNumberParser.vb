Namespace Global.App
    ''' <summary>
    ''' Every member makes the same Val call and returns a Double; none rounds, so ToInt("3.7")
    ''' gives 3.7.
    ''' </summary>
    Public NotInheritable Class TextNumberParser
        ''' <summary>
        ''' Val reads leading digits, skips spaces and stops at the first other character, always
        ''' using a period for decimals: "12 5kg" gives 125 and "abc" gives 0.
        ''' </summary>
        Public Shared Function Lookup(o) As Double
            Return Val(o)
        End Function
        Public Shared Function ToNumber(o) As Double
            Return Val(o)
        End Function
        Public Shared Function GetValue(o) As Double
            Return Val(o)
        End Function
        Public Shared Function ToDouble(o) As Double
            Return Val(o)
        End Function
        Public Shared Function NumConvInt(o) As Double
            Return Val(o)
        End Function
        Public Shared Function ParseAmount(o) As Double
            Return Val(o)
        End Function
        Public Shared Function GetCode(o) As Double
            Return Val(o)
        End Function
        Public Shared Function ToInt(o) As Double
            Return Val(o)
        End Function
    End Class
End Namespace
