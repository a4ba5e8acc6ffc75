Namespace Global.App
    Public NotInheritable Class LinkFontSetter
        ''' <summary>
        ''' Control.Font is ambient, so child controls without their own font pick up this one.
        ''' </summary>
        Public Shared Sub SetFont(control, font)
            control.Font = font
        End Sub
    End Class
End Namespace
