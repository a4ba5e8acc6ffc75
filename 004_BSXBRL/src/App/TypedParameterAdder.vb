Namespace Global.App
    Public NotInheritable Class TypedParameterAdder
        Public Shared Function AddParameter(parameters As Object, name As Object, type As Object, size As Object) As Object
            ' Calls Add late-bound with the name, type and size, and returns whatever that Add
            ' returns.
            Return parameters.Add(name, type, size)
        End Function
    End Class
End Namespace
