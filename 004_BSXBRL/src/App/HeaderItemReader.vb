Namespace Global.App
    Public NotInheritable Class HeaderItemReader
        ''' <summary>
        ''' All three functions index the headers collection in the same way with the given index.
        ''' Only the names differ, and each result comes back as Object for the caller to cast.
        ''' </summary>
        Public Shared Function GetItem(headers As Object, index As Object) As Object
            Return headers(index)
        End Function
        Public Shared Function GetRowHeader(headers As Object, index As Object) As Object
            Return headers(index)
        End Function
        Public Shared Function GetRow(headers As Object, index As Object) As Object
            Return headers(index)
        End Function
    End Class
End Namespace
