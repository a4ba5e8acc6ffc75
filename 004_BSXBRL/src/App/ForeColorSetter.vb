Namespace Global.App
    Public NotInheritable Class ForeColorSetter
        ''' <summary>
        ''' SetForeColor, Apply and SetColor all set the control's ForeColor late-bound. The colour
        ''' is passed as Object and converted only when assigned, so a value that is not a Color
        ''' fails at run time.
        ''' </summary>
        Public Shared Sub SetForeColor(control As Object, color As Object)
            control.ForeColor = color
        End Sub
        Public Shared Sub Apply(control As Object, color As Object)
            control.ForeColor = color
        End Sub
        Public Shared Sub SetColor(control As Object, color As Object)
            control.ForeColor = color
        End Sub
    End Class
End Namespace
