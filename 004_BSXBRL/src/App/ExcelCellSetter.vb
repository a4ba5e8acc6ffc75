Namespace Global.App
    Public NotInheritable Class ExcelCellSetter
        Public Shared Sub SetWidth(range, width)
            range.ColumnWidth = width
        End Sub
    End Class
End Namespace
