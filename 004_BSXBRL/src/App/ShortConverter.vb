Namespace Global.App
    ''' <summary>
    ''' CShort rounds halves to even, so 2.5 gives 2, and it throws outside the Short range.
    ''' </summary>
    Public NotInheritable Class ShortConverter
        Public Shared Function ToShort(value As Object) As Short
            Return CShort(value)
        End Function
    End Class
End Namespace
