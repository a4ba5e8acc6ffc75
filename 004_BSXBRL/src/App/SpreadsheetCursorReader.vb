Namespace Global.App
    ''' <summary>
    ''' GetColumn reads the column index of the view's active cell and converts it to Integer.
    ''' GetSelection returns the editor's selection object unchanged.
    ''' </summary>
    Public NotInheritable Class SpreadsheetCursorReader
        Public Shared Function GetColumn(view As Object) As Integer
            Return view.ActiveCell.ColumnIndex
        End Function
        Public Shared Function GetSelection(editor As Object) As Object
            Return editor.Selection
        End Function
    End Class
End Namespace
