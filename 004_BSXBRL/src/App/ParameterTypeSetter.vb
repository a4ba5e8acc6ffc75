Namespace Global.App
    Public NotInheritable Class ParameterTypeSetter
        Public Shared Sub SetType(parameter, type)
            ' Sets the parameter's OleDbType by late binding.
            parameter.OleDbType = type
        End Sub
    End Class
End Namespace
