Namespace Global.App
    Public NotInheritable Class ControlHeightReader
        Public Shared Function GetHeight(control As Object) As Integer
            ' Reads Height by late binding and converts it to Integer.
            Return control.Height
        End Function
    End Class
End Namespace
