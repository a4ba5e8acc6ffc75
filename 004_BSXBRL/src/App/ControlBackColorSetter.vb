Namespace Global.App
    Public NotInheritable Class ControlBackColorSetter
        Public Shared Sub SetBackColor(control As Object, color As Object)
            ' Makes a late-bound BackColor assignment; color must convert to the property's type
            ' at run time, as a Color value does. Apply and SetColor make the same assignment.
            control.BackColor = color
        End Sub
        Public Shared Sub Apply(control As Object, color As Object)
            control.BackColor = color
        End Sub
        Public Shared Sub SetColor(control As Object, color As Object)
            control.BackColor = color
        End Sub
    End Class
End Namespace
