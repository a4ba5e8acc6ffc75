Namespace Global.App
    Public NotInheritable Class EventRowIndexReader
        ''' <summary>
        ''' GetRowIndex and GetIndex both return the event's RowIndex, converted to Integer at run
        ''' time.
        ''' </summary>
        Public Shared Function GetRowIndex(e) As Integer
            Return e.RowIndex
        End Function
        Public Shared Function GetIndex(e) As Integer
            Return e.RowIndex
        End Function
    End Class
End Namespace
