Namespace Global.App
    ''' <summary>
    ''' Stores any value in the control's Tag property through late binding.
    ''' </summary>
    Public NotInheritable Class TagSetter
        Public Shared Sub Apply(control, tag)
            control.Tag = tag
        End Sub
    End Class
End Namespace
