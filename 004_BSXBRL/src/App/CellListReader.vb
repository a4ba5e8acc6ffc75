Namespace Global.App
    Public NotInheritable Class CellListReader
        ''' <summary>
        ''' All three methods index the list with its default indexer; index arrives as Object, so
        ''' its conversion is decided at run time.
        ''' </summary>
        Public Shared Function ItemAt(list As Object, index As Object) As Object
            Return list(index)
        End Function
        Public Shared Function GetItem(list As Object, index As Object) As Object
            Return list(index)
        End Function
        Public Shared Function ElementAt(list As Object, index As Object) As Object
            Return list(index)
        End Function
    End Class
End Namespace
