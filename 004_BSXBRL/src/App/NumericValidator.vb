Namespace Global.App
    Public NotInheritable Class NumericValidator
        Public Shared Function IsValid(value As Object) As Boolean
            ' True for numbers and for strings that parse as numbers, such as "12.5".
            Return IsNumeric(value)
        End Function
    End Class
End Namespace
