Namespace Global.App
    Public NotInheritable Class ValueUnwrapper
        Public Shared Function GetObject(o)
            ' A boxed value type comes back as a new boxed copy, and a reference comes back
            ' unchanged.
            Return System.Runtime.CompilerServices.RuntimeHelpers.GetObjectValue(o)
        End Function
    End Class
End Namespace
