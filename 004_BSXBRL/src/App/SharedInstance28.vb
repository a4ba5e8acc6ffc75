Namespace Global.App
    Public NotInheritable Class SharedInstance28
        Public Shared Sub SetTextWrap(style As Object, mode As Object)
            style.TextWrapMode = mode
        End Sub
        Public Shared Sub Apply(style As Object, mode As Object)
            style.TextWrapMode = mode
        End Sub
    End Class
End Namespace
