Namespace Global.App
    Public NotInheritable Class RowDeleter
        ''' <summary>
        ''' DeleteRow, RemoveRow and Delete all call Delete on the row. RowAction.Invoke does the
        ''' same for a range.
        ''' </summary>
        Public Shared Sub DeleteRow(row As Object)
            row.Delete()
        End Sub
        Public Shared Sub RemoveRow(row As Object)
            row.Delete()
        End Sub
        Public Shared Sub Delete(row As Object)
            row.Delete()
        End Sub
    End Class
End Namespace
