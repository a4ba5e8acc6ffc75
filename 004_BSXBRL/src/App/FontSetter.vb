Namespace Global.App
    Public NotInheritable Class FontSetter
        ''' <summary>
        ''' SetFont and Apply both assign the font to the control's Font property late-bound.
        ''' </summary>
        Public Shared Sub SetFont(control, font)
            control.Font = font
        End Sub
        Public Shared Sub Apply(control, font)
            control.Font = font
        End Sub
    End Class
End Namespace
