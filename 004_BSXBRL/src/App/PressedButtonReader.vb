Namespace Global.App
    Public NotInheritable Class PressedButtonReader
        Public Shared Function GetButtons(e As Object) As Object
            ' Late-bound read of the event's Button, untyped.
            Return e.Button
        End Function
    End Class
End Namespace
