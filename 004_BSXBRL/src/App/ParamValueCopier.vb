Namespace Global.App
    Public NotInheritable Class ParamValueCopier
        ''' <summary>
        ''' ToValue and ConvertValue both use GetObjectValue. It copies a boxed value type into a
        ''' new box and passes references through unchanged.
        ''' </summary>
        Public Shared Function ToValue(value As Object) As Object
            Return System.Runtime.CompilerServices.RuntimeHelpers.GetObjectValue(value)
        End Function
        Public Shared Function ConvertValue(value As Object) As Object
            Return System.Runtime.CompilerServices.RuntimeHelpers.GetObjectValue(value)
        End Function
    End Class
End Namespace
