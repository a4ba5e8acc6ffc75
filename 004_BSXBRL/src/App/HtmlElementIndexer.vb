Namespace Global.App
    Public NotInheritable Class HtmlElementIndexer
        ''' <summary>
        ''' Indexes whatever collection is passed; the type of the index decides how the collection
        ''' resolves it.
        ''' </summary>
        Public Shared Function ElementAt(items As Object, index As Object) As Object
            Return items(index)
        End Function
    End Class
End Namespace
