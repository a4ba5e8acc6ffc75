Namespace Global.App
    Public NotInheritable Class ColumnReader
        ''' <summary>
        ''' Both methods index source with its default indexer, so index may be a number or a name.
        ''' </summary>
        Public Shared Function GetValue(source, index)
            Return source(index)
        End Function
        Public Shared Function GetItem(source, index)
            Return source(index)
        End Function
    End Class
End Namespace
