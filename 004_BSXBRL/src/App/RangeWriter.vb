Namespace Global.App
    Public NotInheritable Class RangeWriter
        Public Shared Sub SetCellValue(range, dataType, value)
            ' Assigns value to the range's Value member at run time.
            range.Value = value
        End Sub
    End Class
End Namespace
