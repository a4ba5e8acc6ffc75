Namespace Global.App
    Public NotInheritable Class ControlWidthSetter
        ''' <summary>
        ''' The width is converted at run time to the Integer property type; non-numeric input
        ''' throws.
        ''' </summary>
        Public Shared Sub SetSize(control, width)
            control.Width = width
        End Sub
        ''' <summary>
        ''' Same assignment as SetSize.
        ''' </summary>
        Public Shared Sub Apply(control, width)
            control.Width = width
        End Sub
        ''' <summary>
        ''' Same assignment as SetSize.
        ''' </summary>
        Public Shared Sub SetWidth(control, width)
            control.Width = width
        End Sub
    End Class
End Namespace
