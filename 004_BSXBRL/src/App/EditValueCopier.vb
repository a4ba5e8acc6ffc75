Namespace Global.App
    Public NotInheritable Class EditValueCopier
        Public Shared Function GetValue(value As Object) As Object
            ' GetObjectValue boxes a copy of a value type, so later changes to one do not touch
            ' the other; reference types come back unchanged.
            Return System.Runtime.CompilerServices.RuntimeHelpers.GetObjectValue(value)
        End Function
    End Class
End Namespace
