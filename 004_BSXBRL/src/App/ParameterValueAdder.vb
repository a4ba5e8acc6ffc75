Namespace Global.App
    Public NotInheritable Class ParameterValueAdder
        Public Shared Function Add(params, name, value)
            ' All four methods append a parameter through AddWithValue and return it untyped.
            ' Because each call appends, call order sets the parameters' order in the collection.
            Return params.AddWithValue(name, value)
        End Function
        Public Shared Function AddParameter(params, name, value)
            Return params.AddWithValue(name, value)
        End Function
        Public Shared Function AddWithValue(params, name, value)
            Return params.AddWithValue(name, value)
        End Function
        Public Shared Function PrepareParameter(params, name, value)
            Return params.AddWithValue(name, value)
        End Function
    End Class
End Namespace
