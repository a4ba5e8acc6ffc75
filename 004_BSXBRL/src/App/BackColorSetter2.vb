Namespace Global.App
    Public NotInheritable Class BackColorSetter2
        ''' <summary>
        ''' SetColor, SetBackColor and Apply make the same BackColor assignment as
        ''' BackColorSetter.SetBackColor, so the result is identical whichever is called.
        ''' </summary>
        Public Shared Sub SetColor(control, color)
            control.BackColor = color
        End Sub
        Public Shared Sub SetBackColor(control, color)
            control.BackColor = color
        End Sub
        Public Shared Sub Apply(control, color)
            control.BackColor = color
        End Sub
    End Class
End Namespace
