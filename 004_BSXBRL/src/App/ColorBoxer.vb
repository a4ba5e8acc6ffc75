Namespace Global.App
    Public NotInheritable Class ColorBoxer
        ''' <summary>
        ''' The parameter is Object, so a Color arrives already boxed and is returned as is.
        ''' </summary>
        Public Shared Function Box(color) As Object
            Return color
        End Function
    End Class
End Namespace
