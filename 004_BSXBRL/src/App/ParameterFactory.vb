Namespace Global.App
    Public NotInheritable Class ParameterFactory
        Public Shared Function Create(name, value) As OleDb.OleDbParameter
            Return New OleDb.OleDbParameter(CStr(name), value)
        End Function
        Public Shared Function ztp(name, value) As OleDb.OleDbParameter
            Return Create(name, value)
        End Function
        Public Shared Function AddTyped(params, name, type) As OleDb.OleDbParameter
            Return params.Add(CStr(name), CType(type, OleDb.OleDbType))
        End Function
    End Class
End Namespace
