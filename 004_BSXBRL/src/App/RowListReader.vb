Namespace Global.App
    Public NotInheritable Class RowListReader
        ''' <summary>
        ''' Indexes the list through its default member, passing index on unconverted.
        ''' </summary>
        Public Shared Function GetItem(list, index)
            Return list(index)
        End Function
    End Class
End Namespace
