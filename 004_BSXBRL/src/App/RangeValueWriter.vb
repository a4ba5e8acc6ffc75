Namespace Global.App
    Public NotInheritable Class RangeValueWriter
        Public Shared Sub SetRangeValues(range, value)
            ' Assigns value to the range's Value as given, with no conversion here.
            range.Value = value
        End Sub
    End Class
End Namespace
