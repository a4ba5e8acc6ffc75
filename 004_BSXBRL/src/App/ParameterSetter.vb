Namespace Global.App
    Public NotInheritable Class ParameterSetter
        Public Shared Sub SetValue(parameter, value)
            ' Sets the parameter's Value by late binding.
            parameter.Value = value
        End Sub
    End Class
End Namespace
