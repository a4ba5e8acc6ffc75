Namespace Global.App
    Public NotInheritable Class ParameterFactory
        Public Shared Function Create(name, value) As Global.OleDbParameter
            ' Creates a named parameter holding value, with its type inferred from the value.
            Return New Global.OleDbParameter(CStr(name), value)
        End Function
        Public Shared Function CreateParameter(name, value) As Global.OleDbParameter
            ' CreateParameter forwards to Create unchanged.
            Return Create(name, value)
        End Function
        Public Shared Function AddTyped(params, name, type) As Global.OleDbParameter
            ' AddTyped adds a parameter with a type but no value, then returns it.
            Return params.Add(CStr(name), CType(type, Global.OleDbType))
        End Function
    End Class
End Namespace
