Namespace Global.App
    Public NotInheritable Class ValueTypeChanger
        Public Shared Function ChangeType(value As Object, targetType As Type) As Object
            ' Applies VB conversion rules, including user-defined Widening and Narrowing
            ' operators, so "12" converted to Integer gives 12.
            Return Microsoft.VisualBasic.CompilerServices.Conversions.ChangeType(value, targetType)
        End Function
    End Class
End Namespace
