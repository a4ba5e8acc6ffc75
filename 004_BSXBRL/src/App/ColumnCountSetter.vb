Namespace Global.App
    Public NotInheritable Class ColumnCountSetter
        Public Shared Sub Apply(worksheet As Object, columnCount As Object)
            ' Sets ColumnCount on the worksheet; the value is converted at run time.
            worksheet.ColumnCount = columnCount
        End Sub
    End Class
End Namespace
