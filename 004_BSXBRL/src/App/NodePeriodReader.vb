Namespace Global.App
    Public NotInheritable Class NodePeriodReader
        Public Shared Function GetPeriod(node As Object) As Object
            ' Late-bound read of Period, returned untyped.
            Return node.Period
        End Function
    End Class
End Namespace
