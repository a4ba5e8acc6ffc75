Namespace Global.App
    ''' <summary>
    ''' Calls the taxonomy's GetList with the flag and casts the result to ArrayList.
    ''' </summary>
    Public NotInheritable Class TaxonomyListReader
        Public Shared Function GetList(taxonomy As Object, value As Boolean) As ArrayList
            Return taxonomy.GetList(value)
        End Function
    End Class
End Namespace
