Namespace Global.App
    Public NotInheritable Class RowAccessor
        ''' <summary>
        ''' GetItem, GetHeader, GetRow and GetColumnHeader all index headers(index) through its
        ''' default member, so the collection's type decides what index means.
        ''' </summary>
        Public Shared Function GetItem(headers, index)
            Return headers(index)
        End Function
        Public Shared Function GetHeader(headers, index)
            Return headers(index)
        End Function
        Public Shared Function GetRow(headers, index)
            Return headers(index)
        End Function
        Public Shared Function GetColumnHeader(headers, index)
            Return headers(index)
        End Function
    End Class
End Namespace
