Namespace Global.App
    Public NotInheritable Class DecimalAccessor
        Public Shared Function ToDouble(d) As Double
            ' CDbl can lose digits that a Decimal holds exactly.
            Return CDbl(d)
        End Function
        Public Shared Function GetValue(d) As Decimal
            ' A string is parsed by CDec under the current culture.
            Return CDec(d)
        End Function
        Public Shared Function Normalize(d) As Decimal
            ' Same conversion as GetValue.
            Return CDec(d)
        End Function
    End Class
End Namespace
