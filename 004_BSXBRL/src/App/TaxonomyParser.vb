Namespace Global.App
    Public NotInheritable Class TaxonomyParser
        ''' <summary>
        ''' Calls the taxonomy's Parse late-bound with nodeCount and converts its result to Boolean.
        ''' </summary>
        Public Shared Function Parse(taxonomy As Object, nodeCount As Object) As Boolean
            Return taxonomy.Parse(nodeCount)
        End Function
    End Class
End Namespace
