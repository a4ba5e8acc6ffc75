Namespace Global.App
    Public NotInheritable Class RangeColumnWidthSetter
        ''' <summary>
        ''' The width is assigned to ColumnWidth as passed, and any conversion is left to the range.
        ''' </summary>
        Public Shared Sub SetWidth(range, width)
            range.ColumnWidth = width
        End Sub
    End Class
End Namespace
