Namespace Global.App
    Public NotInheritable Class ParameterAdder
        Public Shared Function Add(params, param, Optional type = Nothing) As Global.OleDbParameter
            ' Without a type, the parameter object itself is added. With a type, param is read as
            ' a name and a new parameter of that OleDbType is created.
            If type Is Nothing Then Return params.Add(param)
            Return params.Add(CStr(param), CType(type, Global.OleDbType))
        End Function
        Public Shared Function AddParameter(params, param) As Global.OleDbParameter
            ' AddParameter covers only the untyped case.
            Return params.Add(param)
        End Function
    End Class
End Namespace
