Namespace Global.App
    Public NotInheritable Class PositionEmptyChecker
        Public Shared Function IsEmpty(position As Object) As Boolean
            ' Late-bound read of the position's IsEmpty flag.
            Return position.IsEmpty
        End Function
    End Class
End Namespace
