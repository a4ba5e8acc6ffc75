Namespace Global.App
    Public NotInheritable Class BorderStyleSetter
        Public Shared Sub SetBorderStyle(control, style)
            ' Late-bound assignment; the style value must suit the control's BorderStyle type.
            control.BorderStyle = style
        End Sub
    End Class
End Namespace
