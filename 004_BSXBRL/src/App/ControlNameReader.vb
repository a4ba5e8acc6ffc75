Namespace Global.App
    Public NotInheritable Class ControlNameReader
        Public Shared Function GetName(control As Object) As String
            ' Reads Name by late binding and converts it to String.
            Return control.Name
        End Function
    End Class
End Namespace
