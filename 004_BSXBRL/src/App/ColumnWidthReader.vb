Namespace Global.App
    Public NotInheritable Class ColumnWidthReader
        ''' <summary>
        ''' Reads Width by late binding on any object passed in, and the result is converted to
        ''' Integer at run time.
        ''' </summary>
        Public Shared Function GetColumnWidth(column As Object) As Integer
            Return column.Width
        End Function
        ''' <summary>
        ''' Makes the same late-bound Width read as GetColumnWidth.
        ''' </summary>
        Public Shared Function GetWidth(column As Object) As Integer
            Return column.Width
        End Function
    End Class
End Namespace
