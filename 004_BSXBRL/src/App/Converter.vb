Namespace Global.App
    Public NotInheritable Class Converter
        Public Shared Function ToInteger(o) As Integer
            ' CInt rounds halves to even: 2.5 gives 2 and 3.5 gives 4. Values beyond the Int32
            ' range throw OverflowException.
            Return CInt(o)
        End Function
        Public Shared Function ToValue(o)
            ' Returns the argument unchanged.
            Return o
        End Function
        Public Shared Function ToDouble(o) As Double
            ' A string is parsed by CDbl under the current culture.
            Return CDbl(o)
        End Function
        Public Shared Function ToInt(o) As Integer
            ' Same conversion and rounding as ToInteger.
            Return CInt(o)
        End Function
    End Class
End Namespace
