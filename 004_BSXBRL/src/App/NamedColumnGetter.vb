Namespace Global.App
    Public NotInheritable Class NamedColumnGetter
        ''' <summary>
        ''' Indexes the collection by name through its default property, returning the column
        ''' untyped.
        ''' </summary>
        Public Shared Function GetColumn(columns As Object, name As Object) As Object
            Return columns(name)
        End Function
    End Class
End Namespace
