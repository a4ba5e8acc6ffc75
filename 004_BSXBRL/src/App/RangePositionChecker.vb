Namespace Global.App
    Public NotInheritable Class RangePositionChecker
        Public Shared Function ContainsPosition(range, position) As Boolean
            ' Contains is looked up at run time, and its result is converted to Boolean.
            Return range.Contains(position)
        End Function
    End Class
End Namespace
