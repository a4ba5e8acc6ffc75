Namespace Global.App
    Public NotInheritable Class ButtonHelper
        Public Shared Function GetText(button) As String
            ' Reads Text by late binding and converts it to String on return.
            Return button.Text
        End Function
    End Class
End Namespace
