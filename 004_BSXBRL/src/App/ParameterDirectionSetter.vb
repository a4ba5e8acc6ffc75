Namespace Global.App
    Public NotInheritable Class ParameterDirectionSetter
        Public Shared Sub SetDirection(parameter, direction)
            ' Sets the parameter's Direction by late binding.
            parameter.Direction = direction
        End Sub
    End Class
End Namespace
