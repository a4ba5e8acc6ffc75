Namespace Global.App
    Public NotInheritable Class ControlParentAccessor
        ''' <summary>
        ''' Returns Parent, which is Nothing when the control is in no container; [Get] is
        ''' identical.
        ''' </summary>
        Public Shared Function GetParent(control)
            Return control.Parent
        End Function
        Public Shared Function [Get](control)
            Return control.Parent
        End Function
    End Class
End Namespace
