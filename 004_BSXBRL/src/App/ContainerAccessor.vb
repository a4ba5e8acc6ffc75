Namespace Global.App
    Public NotInheritable Class ContainerAccessor
        ''' <summary>
        ''' Returns the control's Parent, which is Nothing for a top-level or unattached control;
        ''' [Get] is identical.
        ''' </summary>
        Public Shared Function GetContainer(control)
            Return control.Parent
        End Function
        Public Shared Function [Get](control)
            Return control.Parent
        End Function
    End Class
End Namespace
