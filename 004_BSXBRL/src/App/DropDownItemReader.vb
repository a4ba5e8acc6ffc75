Namespace Global.App
    Public NotInheritable Class DropDownItemReader
        Public Shared Function ItemAt(items As Object, index As Object) As Object
            ' Indexes items late-bound through its default indexer, so index's type picks the
            ' overload.
            Return items(index)
        End Function
    End Class
End Namespace
