Namespace Global.App
    ''' <summary>
    ''' GetForeColor returns the style's ForeColor, while the other seven methods (GetValue,
    ''' GetColor, Transform, ToValue, Convert, ReadColor and HasChildren) all return BackColor. No
    ''' result is converted, so each comes back as Object exactly as the style holds it. Every read
    ''' is late-bound, so a style without the property raises MissingMemberException.
    ''' </summary>
    Public NotInheritable Class StyleColorReader
        Public Shared Function GetForeColor(style As Object) As Object
            Return style.ForeColor
        End Function
        Public Shared Function GetValue(style As Object) As Object
            Return style.BackColor
        End Function
        Public Shared Function GetColor(style As Object) As Object
            Return style.BackColor
        End Function
        Public Shared Function Transform(style As Object) As Object
            Return style.BackColor
        End Function
        Public Shared Function ToValue(style As Object) As Object
            Return style.BackColor
        End Function
        Public Shared Function Convert(style As Object) As Object
            Return style.BackColor
        End Function
        Public Shared Function ReadColor(style As Object) As Object
            Return style.BackColor
        End Function
        Public Shared Function HasChildren(style As Object) As Object
            Return style.BackColor
        End Function
    End Class
End Namespace
