Namespace Global.App
    Public NotInheritable Class ColorCodeProvider
        Public Shared Function GetColor() As Integer
            ' Converts yellow to an OLE color integer; GetHighlightColor returns this same value.
            Return ColorTranslator.ToOle(Color.Yellow)
        End Function
        Public Shared Function GetHighlightColor() As Integer
            Return GetColor()
        End Function
    End Class
End Namespace
