Namespace Global.App
    Public NotInheritable Class PickerTagSetter
        ''' <summary>
        ''' SetTag and Apply both store tag in the control's Tag.
        ''' </summary>
        Public Shared Sub SetTag(control, tag)
            control.Tag = tag
        End Sub
        Public Shared Sub Apply(control, tag)
            control.Tag = tag
        End Sub
    End Class
End Namespace
