Namespace Global.App
    Public NotInheritable Class CellColumnIndexReader
        ''' <summary>
        ''' Both methods read the cell's Column property and convert it to Integer on return.
        ''' </summary>
        Public Shared Function GetColumn(cell As Object) As Integer
            Return cell.Column
        End Function
        ''' <summary>
        ''' Same read as GetColumn under another name.
        ''' </summary>
        Public Shared Function GetColumnIndex(cell As Object) As Integer
            Return cell.Column
        End Function
    End Class
End Namespace
