Namespace Global.App
    Public NotInheritable Class ComboEnterForeColorSetter
        ''' <summary>
        ''' Sets ForeColor on the object passed in at run time; SetForeColor makes the same
        ''' assignment.
        ''' </summary>
        Public Shared Sub Apply(combo, color)
            combo.ForeColor = color
        End Sub
        Public Shared Sub SetForeColor(combo, color)
            combo.ForeColor = color
        End Sub
    End Class
End Namespace
