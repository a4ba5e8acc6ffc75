Namespace Global.App
    Public NotInheritable Class DoubleConverter
        Public Shared Function ToDouble(o) As Double
            Return CDbl(o)
        End Function
    End Class
End Namespace
