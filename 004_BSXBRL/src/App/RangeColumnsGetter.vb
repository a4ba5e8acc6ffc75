Namespace Global.App
    Public NotInheritable Class RangeColumnsGetter
        ''' <summary>
        ''' Returns the range's Columns member as an untyped Object, so later calls on it are late
        ''' bound.
        ''' </summary>
        Public Shared Function GetColumns(range As Object) As Object
            Return range.Columns
        End Function
    End Class
End Namespace
