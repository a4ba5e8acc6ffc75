Namespace Global.App
    Public NotInheritable Class PowerCalculator
        Public Shared Function Power(number As Object, exponent As Object) As Double
            ' Power, Scale and GetFactor all raise number to exponent as Doubles. For example,
            ' (10, 3) gives 1000 and (10, -2) gives 0.01.
            Return CDbl(number) ^ CDbl(exponent)
        End Function
        Public Shared Function Scale(number As Object, exponent As Object) As Double
            Return CDbl(number) ^ CDbl(exponent)
        End Function
        Public Shared Function GetFactor(number As Object, exponent As Object) As Double
            Return CDbl(number) ^ CDbl(exponent)
        End Function
    End Class
End Namespace
