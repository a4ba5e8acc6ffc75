Namespace Global.App
    Public NotInheritable Class RangeStyleGetter
        Public Shared Function GetStyle(range As Object) As Object
            ' Reads the range's Style member at run time and returns it untyped.
            Return range.Style
        End Function
    End Class
End Namespace
