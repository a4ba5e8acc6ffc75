Namespace Global.App
    Public NotInheritable Class WidthReader
        Public Shared Function GetWidth(control) As Integer
            ' Returns the control's Width in pixels, converted from the late-bound result to
            ' Integer.
            Return control.Width
        End Function
    End Class
End Namespace
