Namespace Global.App
    Public NotInheritable Class BoxedValueCopier
        Public Shared Function GetValue(value As Object) As Object
            ' GetObjectValue returns a boxed copy of a value type, so later changes do not alias
            ' the original, while references pass through unchanged. Convert behaves the same way.
            Return System.Runtime.CompilerServices.RuntimeHelpers.GetObjectValue(value)
        End Function
        Public Shared Function Convert(value As Object) As Object
            Return System.Runtime.CompilerServices.RuntimeHelpers.GetObjectValue(value)
        End Function
    End Class
End Namespace
