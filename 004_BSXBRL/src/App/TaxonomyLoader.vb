Namespace Global.App
    ''' <summary>
    ''' Passes the path and node count to the taxonomy's Load and returns its result as a Boolean.
    ''' </summary>
    Public NotInheritable Class TaxonomyLoader
        Public Shared Function Load(taxonomy As Object, path As Object, nodeCount As Object) As Boolean
            Return taxonomy.Load(path, nodeCount)
        End Function
    End Class
End Namespace
