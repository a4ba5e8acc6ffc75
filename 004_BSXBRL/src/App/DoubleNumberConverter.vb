Namespace Global.App
    Public NotInheritable Class DoubleNumberConverter
        Public Shared Function ToDouble(value As Object) As Double
            ' A string is parsed by the current culture; Nothing gives 0.
            Return CDbl(value)
        End Function
    End Class
End Namespace
