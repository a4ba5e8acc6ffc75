Namespace Global.App
    ''' <summary>
    ''' Four methods round and four truncate. Every result stays a Double, so large values never
    ''' overflow an Integer.
    ''' </summary>
    Public NotInheritable Class IntegerConverter
        Public Shared Function Round(d) As Double
            ' Math.Round rounds halves to even: 2.5 becomes 2, 3.5 becomes 4, and -2.5 becomes -2.
            Return Math.Round(CDbl(d))
        End Function
        Public Shared Function ToInteger(d) As Double
            ' Int rounds down, so 2.7 becomes 2 but -2.7 becomes -3. It does not round toward
            ' zero.
            Return Int(CDbl(d))
        End Function
        Public Shared Function RoundValue(d) As Double
            Return Math.Round(CDbl(d))
        End Function
        Public Shared Function ToNumber(d) As Double
            Return Math.Round(CDbl(d))
        End Function
        Public Shared Function ToWhole(d) As Double
            ' Same floor rule as ToInteger.
            Return Int(CDbl(d))
        End Function
        Public Shared Function ToWholeNumber(d) As Double
            Return Int(CDbl(d))
        End Function
        Public Shared Function Convert(d) As Double
            ' Also the floor rule, despite the generic name.
            Return Int(CDbl(d))
        End Function
        Public Shared Function ToValue(d) As Double
            ' Same half-to-even rounding as Round.
            Return Math.Round(CDbl(d))
        End Function
    End Class
End Namespace
