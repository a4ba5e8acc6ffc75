Namespace Global.App
    Public NotInheritable Class IntegerCaster
        ''' <summary>
        ''' CInt(Nothing) gives 0. A numeric string such as "42" is parsed, and a non-numeric one
        ''' throws.
        ''' </summary>
        Public Shared Function ToInt(value As Object) As Integer
            Return CInt(value)
        End Function
    End Class
End Namespace
