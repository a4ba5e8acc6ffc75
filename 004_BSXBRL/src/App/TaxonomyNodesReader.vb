Namespace Global.App
    Public NotInheritable Class TaxonomyNodesReader
        ''' <summary>
        ''' Reads the taxonomy's Nodes property late-bound and returns it unchanged.
        ''' </summary>
        Public Shared Function GetNodes(taxonomy As Object) As Object
            Return taxonomy.Nodes
        End Function
    End Class
End Namespace
