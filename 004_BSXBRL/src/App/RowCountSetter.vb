Namespace Global.App
    Public NotInheritable Class RowCountSetter
        Public Shared Sub Apply(sheet, count)
            ' Assigns count to the sheet's RowCount at run time.
            sheet.RowCount = count
        End Sub
    End Class
End Namespace
