Namespace Global.App
    ''' <summary>
    ''' SetTextWrap and Apply both assign the mode to the style's TextWrapMode, converting it to
    ''' that property's type at run time.
    ''' </summary>
    Public NotInheritable Class StyleTextWrapSetter
        Public Shared Sub SetTextWrap(style As Object, mode As Object)
            style.TextWrapMode = mode
        End Sub
        Public Shared Sub Apply(style As Object, mode As Object)
            style.TextWrapMode = mode
        End Sub
    End Class
End Namespace
