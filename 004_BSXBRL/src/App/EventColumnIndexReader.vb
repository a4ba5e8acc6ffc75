Namespace Global.App
    Public NotInheritable Class EventColumnIndexReader
        ''' <summary>
        ''' Returns the event's ColumnIndex late-bound, converted to Integer at run time.
        ''' </summary>
        Public Shared Function GetColumnIndex(e As Object) As Integer
            Return e.ColumnIndex
        End Function
    End Class
End Namespace
