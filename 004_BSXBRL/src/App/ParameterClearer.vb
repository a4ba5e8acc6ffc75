Namespace Global.App
    Public NotInheritable Class ParameterClearer
        Public Shared Sub ClearParameters(parameters As Object)
            ' Removes every parameter from the collection through late binding.
            parameters.Clear()
        End Sub
    End Class
End Namespace
